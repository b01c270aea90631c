' Holds one event recorded against an SLA request change, linked to that change and to a contact
' by GUID keys, and serialisable through its DataMember properties. GetCreateSQLite builds the
' SQLite script for its table: the CREATE TABLE, two indexes, then a delete-and-insert pair that
' registers the table name in tblSyncTables. Callers run the returned statements in list order,
' because each index needs the table to exist first.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class SLARequestChangeEventModel
  Inherits ListBaseModel

  ''' <summary>
  ''' Each new instance gets its own random key, which becomes the table's primary key; the link
  ''' fields below start as Guid.Empty until they are set.
  ''' </summary>
  <DataMember()>
  Public Property SLARequestEvent As Guid = Guid.NewGuid

  <DataMember()>
  Public Property SLARequestChange As Guid = Guid.Empty

  <DataMember()>
  Public Property ContactID As Guid = Guid.Empty

  <DataMember()>
  Public Property EventType As String = "A"

  ''' <summary>
  ''' Date.Now gives local time when the object is constructed, not when it is saved.
  ''' </summary>
  <DataMember()>
  Public Property EventDateTime As Date = Date.Now

  <DataMember()>
  Public Property EventDetail As String = ""

  ''' <summary>
  ''' Generates a list of SQL statements, which will be executed
  ''' in to create the initial database.
  ''' </summary>
  ''' <returns>List(Of String)</returns>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim tableName As String = "tblSLARequestChangeEvent"

    If UseMasterDatabase = True Then
      tableName &= "Master"
    End If

    Dim returnValue As New List(Of String)
    Dim sSQL As New System.Text.StringBuilder

    sSQL.AppendLine("CREATE TABLE " & tableName & "(")
    sSQL.AppendLine("  [SLARequestEvent] [text]  Not NULL Primary Key, ")
    sSQL.AppendLine("  [SLARequestChange] [text]  Not NULL, ")
    sSQL.AppendLine("  [ContactID] [text]  Not NULL, ")
    sSQL.AppendLine("  [EventType] [nvarchar]  Not NULL, ")
    sSQL.AppendLine("  [EventDateTime] [datetime]  Not NULL, ")
    sSQL.AppendLine("  [EventDetail] [nvarchar]  Not NULL, ")
    sSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    returnValue.Add(sSQL.ToString)
    sSQL = New System.Text.StringBuilder
    sSQL.AppendLine("CREATE INDEX " & tableName & "_ContactID On " & tableName & " (ContactID)")
    returnValue.Add(sSQL.ToString)
    sSQL = New System.Text.StringBuilder
    sSQL.AppendLine("CREATE INDEX " & tableName & "_SLARequestChange On " & tableName & " (SLARequestChange)")
    returnValue.Add(sSQL.ToString)
    ' Deleting before inserting leaves one tblSyncTables row for this table name, even when the
    ' script is run again.
    returnValue.Add("delete from tblSyncTables where TableName='" & tableName & "'")
    returnValue.Add("Insert into tblSyncTables values ('" & tableName & "',1)")

    Return returnValue

  End Function

  Public Class EventTypeEnum

    Public Const Admin As String = "A"
    Public Const School As String = "S"

  End Class

End Class
