' Describes one user group's read, write and execute permissions for a function key, and builds
' the SQLite statements that create its table. GetCreateSQLite returns the CREATE TABLE statement
' first, then an index on UserGroup, then a delete and an insert on tblSyncTables, so the table
' and its index exist before the table is registered for sync.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class UserGroupRightModel
  Inherits ListBaseModel

  ''' <summary>
  ''' Each new instance gets its own Guid, which becomes the text primary key of the row.
  ''' </summary>
  <DataMember> Public Property UserGroupRight As Guid = Guid.NewGuid
  <DataMember> Public Property UserGroup As Guid = Guid.Empty

  <DataMember> Public Property FunctionKey As String = ""

  <DataMember> Public Property ReadAccess As Boolean = False
  <DataMember> Public Property WriteAccess As Boolean = False
  <DataMember> Public Property ExecuteAccess As Boolean = False

  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

    Dim l_Table As String = "tblUserGroupRight"

    ' Passing True targets the parallel table, for example tblUserGroupRightMaster, and every
    ' statement below, including the sync registration, uses that name.
    If UseMasterDatabase = True Then
      l_Table = l_Table & "Master"
    End If

    Dim l_List As New List(Of String)
    Dim sb As StringBuilder

    sb = New StringBuilder
    sb.AppendLine("CREATE TABLE " & l_Table & "(")
    sb.AppendLine("  [UserGroupRight] [text]  Not NULL Primary Key, ")

    sb.AppendLine("  [UserGroup] [text]  Not NULL, ")

    sb.AppendLine("  [FunctionKey] [nvarchar]  Not NULL, ")

    sb.AppendLine("  [ReadAccess] [bit]  Not NULL, ")
    sb.AppendLine("  [WriteAccess] [bit]  Not NULL, ")
    sb.AppendLine("  [ExecuteAccess] [bit]  Not NULL, ")

    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    l_List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & l_Table & "_UserGroup On " & l_Table & " (UserGroup)")
    l_List.Add(sb.ToString)

    ' Deleting before inserting keeps a single tblSyncTables row for this table if these
    ' statements are run again.
    l_List.Add("delete from tblSyncTables where TableName='" & l_Table & "'")
    l_List.Add("Insert into tblSyncTables values ('" & l_Table & "',1)")

    Return l_List

  End Function

End Class
