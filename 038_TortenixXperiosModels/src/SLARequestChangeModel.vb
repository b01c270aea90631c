' Holds a requested change tied to a contact and a school, and optionally to an activity plan and
' activity, with the required week, day, time and duration; it is serialisable through its
' DataMember properties. GetCreateSQLite returns the SQLite script for its table as an ordered
' list: the CREATE TABLE, four indexes on the GUID link columns, then the tblSyncTables delete and
' insert.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class SLARequestChangeModel
  Inherits ListBaseModel

  <DataMember()>
  Public Property SLARequestChange As Guid = Guid.NewGuid

  ''' <summary>
  ''' The nullable properties (RequestDate, ActivityPlan, Activity, RequiredTime, Actioned) match
  ''' the columns declared NULL in the script; the others are NOT NULL columns, so they keep
  ''' non-null defaults.
  ''' </summary>
  <DataMember()>
  Public Property RequestDate As Date? = Nothing

  <DataMember()>
  Public Property ContactID As Guid = Guid.Empty

  <DataMember()>
  Public Property SchoolID As Guid = Guid.Empty

  <DataMember()>
  Public Property ActivityPlan As Guid? = Nothing

  <DataMember()>
  Public Property Activity As Guid? = Nothing

  <DataMember()>
  Public Property RequiredWeekStart As Date = Date.Now

  ''' <summary>
  ''' Byte limits the day number to the range 0 through 255, which is stored in the tinyint column.
  ''' </summary>
  <DataMember()>
  Public Property RequiredDayNo As Byte = 0

  <DataMember()>
  Public Property RequiredTime As Date? = Nothing

  <DataMember()>
  Public Property RequiredDuration As Integer = 0

  <DataMember()>
  Public Property Actioned As Date? = Nothing

  <DataMember()>
  Public Property Notes As String = ""

  ''' <summary>
  ''' Generates a list of SQL statements, which will be executed
  ''' in to create the initial database.
  ''' </summary>
  ''' <returns>List(Of String)</returns>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim tableName As String = "tblSLARequestChange"

    ' When UseMasterDatabase is True, the table becomes tblSLARequestChangeMaster, and every index
    ' name built from tableName follows it, for example tblSLARequestChangeMaster_Activity.
    If UseMasterDatabase = True Then
      tableName &= "Master"
    End If

    Dim returnValue As New List(Of String)
    Dim sSQL As New System.Text.StringBuilder

    sSQL.AppendLine("CREATE TABLE " & tableName & "(")
    sSQL.AppendLine("  [SLARequestChange] [text]  Not NULL Primary Key, ")
    sSQL.AppendLine("  [RequestDate] [datetime]  NULL, ")
    sSQL.AppendLine("  [ContactID] [text]  Not NULL, ")
    sSQL.AppendLine("  [SchoolID] [text]  Not NULL, ")
    sSQL.AppendLine("  [ActivityPlan] [text]  NULL, ")
    sSQL.AppendLine("  [Activity] [text]  NULL, ")
    sSQL.AppendLine("  [RequiredWeekStart] [datetime]  Not NULL, ")
    sSQL.AppendLine("  [RequiredDayNo] [tinyint]  Not NULL, ")
    sSQL.AppendLine("  [RequiredTime] [datetime]  NULL, ")
    sSQL.AppendLine("  [RequiredDuration] [int]  Not NULL, ")
    sSQL.AppendLine("  [Actioned] [datetime]  NULL, ")
    sSQL.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
    ' RecordDeleted, ModifiedDateTime and LastSyncDateTime have no property declared in this
    ' class; RecordDeleted is NOT NULL, so every insert must supply a value for it.
    sSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    returnValue.Add(sSQL.ToString)
    sSQL = New System.Text.StringBuilder
    sSQL.AppendLine("CREATE INDEX " & tableName & "_Activity On " & tableName & " (Activity)")
    returnValue.Add(sSQL.ToString)
    sSQL = New System.Text.StringBuilder
    sSQL.AppendLine("CREATE INDEX " & tableName & "_ActivityPlan On " & tableName & " (ActivityPlan)")
    returnValue.Add(sSQL.ToString)
    sSQL = New System.Text.StringBuilder
    sSQL.AppendLine("CREATE INDEX " & tableName & "_ContactID On " & tableName & " (ContactID)")
    returnValue.Add(sSQL.ToString)
    sSQL = New System.Text.StringBuilder
    sSQL.AppendLine("CREATE INDEX " & tableName & "_SchoolID On " & tableName & " (SchoolID)")
    returnValue.Add(sSQL.ToString)
    returnValue.Add("delete from tblSyncTables where TableName='" & tableName & "'")
    returnValue.Add("Insert into tblSyncTables values ('" & tableName & "',1)")

    Return returnValue

  End Function

End Class
