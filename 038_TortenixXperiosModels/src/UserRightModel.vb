' Links a user to a user group and builds the SQLite statements for that link table. Indexes on
' both UserID and UserGroup let rows be found from either side; UserModel.AddUserRight creates
' instances with UserID filled and UserGroup left at Guid.Empty until the caller sets it.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class UserRightModel
  Inherits ListBaseModel

  <DataMember> Public Property UserRight As Guid = Guid.NewGuid
  <DataMember> Public Property UserID As Guid = Guid.Empty
  <DataMember> Public Property UserGroup As Guid = Guid.Empty

  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

    Dim l_Table As String = "tblUserRight"

    ' True selects tblUserRightMaster for the table, both indexes and the sync rows.
    If UseMasterDatabase = True Then
      l_Table = l_Table & "Master"
    End If

    Dim l_List As New List(Of String)
    Dim sb As StringBuilder

    sb = New StringBuilder
    sb.AppendLine("CREATE TABLE " & l_Table & "(")
    sb.AppendLine("  [UserRight] [text]  Not NULL Primary Key, ")

    sb.AppendLine("  [UserID] [text]  Not NULL, ")
    sb.AppendLine("  [UserGroup] [text]  Not NULL, ")

    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    l_List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & l_Table & "_UserID On " & l_Table & " (UserID)")
    l_List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & l_Table & "_UserGroup On " & l_Table & " (UserGroup)")
    l_List.Add(sb.ToString)

    ' As in the other models, deleting before inserting keeps one registration row per table.
    l_List.Add("delete from tblSyncTables where TableName='" & l_Table & "'")
    l_List.Add("Insert into tblSyncTables values ('" & l_Table & "',1)")

    Return l_List

  End Function

End Class
