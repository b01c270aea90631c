' Describes one note-of-interest entry as a serializable list model, and produces the SQLite
' statements for its table. GetCreateSQLite turns the properties into columns and indexes
' ContactID and NoteOfInterestArea. It then deletes and reinserts this table's row in
' tblSyncTables.
Imports System.Text

Public Class NoteOfInterestModel
  Inherits Xperios.Core.ListBaseModel

  ''' <summary>
  ''' Primary key, set to a new Guid for each constructed instance.
  ''' </summary>
  <Runtime.Serialization.DataMember()> Public Property NoteOfInterest() As Guid = Guid.NewGuid
  ''' <summary>
  ''' Stays Guid.Empty until it is set. The table indexes this column, so rows can be found by their
  ''' area value.
  ''' </summary>
  <Runtime.Serialization.DataMember()> Public Property NoteOfInterestArea As Guid = Guid.Empty
  ''' <summary>
  ''' Defaults to the local time at construction, not to an empty date.
  ''' </summary>
  <Runtime.Serialization.DataMember()> Public Property DateOfInterest As Date = Date.Now
  <Runtime.Serialization.DataMember()> Public Property ContactID As Guid = Guid.Empty
  <Runtime.Serialization.DataMember()> Public Property TortenixFormXML As String = ""
  ''' <summary>
  ''' These three dates are nullable. They map to the only columns for declared properties that
  ''' allow NULL; every other property column is NOT NULL.
  ''' </summary>
  <Runtime.Serialization.DataMember()> Public Property LastAcknowledged As Date?
  <Runtime.Serialization.DataMember()> Public Property NextAcknowledgmentDue As Date?
  <Runtime.Serialization.DataMember()> Public Property Closed As Date?


  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblNoteOfInterest"
    ' True appends Master, giving for example tblNoteOfInterestMaster. Both index names and the
    ' tblSyncTables row then use that name.
    If UseMasterDatabase = True Then TableName &= "Master"
    Dim ret As New List(Of String)
    Dim sb As StringBuilder = New StringBuilder
    sb.AppendLine("CREATE TABLE " & TableName & "(")
    sb.AppendLine("  [NoteOfInterest] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [NoteOfInterestArea] [text]  Not NULL, ")
    sb.AppendLine("  [DateOfInterest] [datetime]  Not NULL, ")
    sb.AppendLine("  [ContactID] [text]  Not NULL, ")
    sb.AppendLine("  [TortenixFormXML] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [LastAcknowledged] [datetime]  NULL, ")
    sb.AppendLine("  [NextAcknowledgmentDue] [datetime]  NULL, ")
    sb.AppendLine("  [Closed] [datetime]  NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    ret.Add(sb.ToString)

    sb = New StringBuilder
    ' Each index is a separate list entry, so the caller receives five statements in total.
    sb.AppendLine("CREATE INDEX " & TableName & "_ContactID On " & TableName & " (ContactID)")
    ret.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_NoteOfInterestArea On " & TableName & " (NoteOfInterestArea)")
    ret.Add(sb.ToString)

    ' The delete runs before the insert, so repeating the statements still leaves one
    ' tblSyncTables row for this table.
    ret.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    ret.Add("Insert into tblSyncTables values ('" & TableName & "',1)")
    Return ret
  End Function

End Class
