' Describes a room belonging to a venue and builds the SQLite statements for its table. The index
' on VenueID supports looking up a venue's rooms, and, as in the other models, the sync
' registration is deleted and then inserted again.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class VenueRoomModel
  Inherits ListBaseModel

  <DataMember> Public Property VenueRoom As Guid = Guid.NewGuid
  ''' <summary>
  ''' Guid.Empty until a venue is assigned; stored as text in a NOT NULL column that the index below
  ''' covers.
  ''' </summary>
  <DataMember> Public Property VenueID As Guid = Guid.Empty
  <DataMember> Public Property RoomDsc As String = ""

  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

    Dim l_Table As String = "tblVenueRoom"

    ' True selects tblVenueRoomMaster for all four statements: table, index, delete and insert.
    If UseMasterDatabase = True Then
      l_Table = l_Table & "Master"
    End If

    Dim l_List As New List(Of String)
    Dim sb As StringBuilder

    sb = New StringBuilder
    sb.AppendLine("CREATE TABLE " & l_Table & "(")
    sb.AppendLine("  [VenueRoom] [text]  Not NULL Primary Key, ")

    sb.AppendLine("  [VenueID] [text]  Not NULL, ")
    sb.AppendLine("  [RoomDsc] [nvarchar]  Not NULL, ")

    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    l_List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & l_Table & "_VenueID On " & l_Table & " (VenueID)")
    l_List.Add(sb.ToString)

    l_List.Add("delete from tblSyncTables where TableName='" & l_Table & "'")
    l_List.Add("Insert into tblSyncTables values ('" & l_Table & "',1)")

    Return l_List

  End Function

End Class
