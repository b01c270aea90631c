' Describes one assignment of a resource, optionally tied to a hire and a contact, with assigned,
' provided, return-due and returned dates, and builds the SQLite schema that stores it. The
' constructor gives every property a value the schema accepts. GetCreateSQLite returns statements
' in run order: the table, then its indexes, then its tblSyncTables registration.
Imports System.Text
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core


Public Class ResourceAssignmentModel

  Inherits ListBaseModel

#Region "Properties"

  <DataMember()>
  Public Property ResourceAssignment As Guid

  <DataMember()>
  Public Property ResourceID As Guid

  <DataMember()>
  Public Property HireID As Guid?

  <DataMember()>
  Public Property ContactID As Guid?

  <DataMember()>
  Public Property DateAssigned As Date

  <DataMember()>
  Public Property DateReturned As Date?

  <DataMember()>
  Public Property DateProvided As Date?

  <DataMember()>
  Public Property DateReturnDue As Date?

  <DataMember()>
  Public Property Notes As String


#End Region

#Region "Methods"

  ''' <summary>
  ''' Each new model gets a fresh key, while ResourceID is Guid.Empty, which satisfies the Not NULL
  ''' column but refers to no resource until it is set.
  ''' </summary>
  Public Sub New()

    MyBase.New()

    ResourceAssignment = System.Guid.NewGuid
    ResourceID = System.Guid.Empty
    HireID = Nothing
    ContactID = Nothing
    ' Date.Now is local time; the nullable dates stay Nothing to match their NULL-able datetime
    ' columns.
    DateAssigned = Date.Now
    DateReturned = Nothing
    DateProvided = Nothing
    DateReturnDue = Nothing
    ' Empty rather than Nothing because the Notes column is Not NULL.
    Notes = ""

  End Sub

  ''' <summary>
  ''' The table must be created before its indexes. With UseMasterDatabase True the table is
  ''' tblResourceAssignmentMaster and the first index is tblResourceAssignmentMaster_ContactID.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

    Dim TableName As String = "tblResourceAssignment"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Dim cbSQL As New List(Of String)

    Dim sb As New StringBuilder
    sb.AppendLine("CREATE TABLE " & TableName & "(")
    sb.AppendLine("  [ResourceAssignment] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [ResourceID] [text]  Not NULL, ")
    sb.AppendLine("  [HireID] [text]  NULL, ")
    sb.AppendLine("  [ContactID] [text]  NULL, ")
    sb.AppendLine("  [DateAssigned] [datetime]  Not NULL, ")
    sb.AppendLine("  [DateReturned] [datetime]  NULL, ")
    sb.AppendLine("  [DateProvided] [datetime]  NULL, ")
    sb.AppendLine("  [DateReturnDue] [datetime]  NULL, ")
    sb.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    cbSQL.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_ContactID On " & TableName & " (ContactID)")
    cbSQL.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_HireID On " & TableName & " (HireID)")
    cbSQL.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_ResourceID On " & TableName & " (ResourceID)")
    cbSQL.Add(sb.ToString)

    sb = New StringBuilder
    ' This composite index serves lookups by ContactID alone or by ContactID together with
    ' DateReturned.
    sb.AppendLine("CREATE INDEX " & TableName & "_ContactIDDateReturned On " & TableName & " (ContactID,DateReturned)")
    cbSQL.Add(sb.ToString)

    ' Deleting first means a rerun still leaves one registration row for this table name.
    cbSQL.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    cbSQL.Add("Insert into tblSyncTables values ('" & TableName & "',4)")

    Return cbSQL

  End Function

#End Region

End Class
