' Represents one consultation event session row, holding a teacher and a from and to time, and
' provides the SQLite statements that create its table, indexes and sync registration. Properties
' keep their values in private fields with defaults and match the table's columns by name.
' GetCreateSQLite follows the same pattern as the service type model, with fewer columns and two
' indexes.
Imports Tortenix.Xperios.Core
Imports System.Text
Imports System.Runtime.Serialization


Public Class ConsultationEventSessionModel
  Inherits ListBaseModel

#Region "table members"
  ''' <summary>
  ''' A fresh Guid per instance, which serves as the primary key column.
  ''' </summary>
  Private _ConsultationEventSession As System.Guid = System.Guid.NewGuid
  <DataMember()>
  Public Property ConsultationEventSession() As System.Guid
    Get
      Return Me._ConsultationEventSession
    End Get
    Set(value As System.Guid)
      Me._ConsultationEventSession = value
    End Set
  End Property

  Private _ConsultationEvent As System.Guid = System.Guid.Empty
  <DataMember()>
  Public Property ConsultationEvent() As System.Guid
    Get
      Return Me._ConsultationEvent
    End Get
    Set(value As System.Guid)
      Me._ConsultationEvent = value
    End Set
  End Property

  ''' <summary>
  ''' Unlike on the service type row, TeacherID is a plain Guid here and its column is NOT NULL, so
  ''' it starts as Guid.Empty until assigned.
  ''' </summary>
  Private _TeacherID As System.Guid = System.Guid.Empty
  <DataMember()>
  Public Property TeacherID() As System.Guid
    Get
      Return Me._TeacherID
    End Get
    Set(value As System.Guid)
      Me._TeacherID = value
    End Set
  End Property

  ''' <summary>
  ''' FromDate and ToDate both default to DateTime.Now, each read when the instance is constructed,
  ''' so a new session holds local times near its creation rather than DateTime.MinValue.
  ''' </summary>
  Private _FromDate As System.DateTime = System.DateTime.Now
  <DataMember()>
  Public Property FromDate() As DateTime
    Get
      Return Me._FromDate
    End Get
    Set(value As DateTime)
      Me._FromDate = value
    End Set
  End Property

  Private _ToDate As System.DateTime = System.DateTime.Now
  <DataMember()>
  Public Property ToDate() As DateTime
    Get
      Return Me._ToDate
    End Get
    Set(value As DateTime)
      Me._ToDate = value
    End Set
  End Property

  ''' <summary>
  ''' Has no initialiser because a Nullable(Of DateTime) already starts as Nothing, which matches
  ''' the NULL column.
  ''' </summary>
  Private _LastNotification As System.Nullable(Of DateTime)
  <DataMember()>
  Public Property LastNotification() As System.Nullable(Of DateTime)
    Get
      Return Me._LastNotification
    End Get
    Set(value As System.Nullable(Of DateTime))
      Me._LastNotification = value
    End Set
  End Property

#End Region


#Region "Local Enumerations"


#End Region
  ''' <summary>
  ''' Returns five statements: the table, indexes on ConsultationEvent and TeacherID, and the
  ''' delete-then-insert pair that leaves one tblSyncTables row for the table name. The Master
  ''' suffix works as it does for the service type table.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim cTableName As String = "tblConsultationEventSession"
    If UseMasterDatabase Then
      cTableName &= "Master"
    End If
    Dim oList As New List(Of String)

    Dim sb As New StringBuilder
    sb.AppendLine("CREATE TABLE " & cTableName & "(")
    sb.AppendLine("  [ConsultationEventSession] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [ConsultationEvent] [text]  Not NULL, ")
    sb.AppendLine("  [TeacherID] [text]  Not NULL, ")
    sb.AppendLine("  [FromDate] [datetime]  Not NULL, ")
    sb.AppendLine("  [ToDate] [datetime]  Not NULL, ")
    sb.AppendLine("  [LastNotification] [datetime]  NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    oList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & cTableName & "_ConsultationEvent On " & cTableName & " (ConsultationEvent)")
    oList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & cTableName & "_TeacherID On " & cTableName & " (TeacherID)")
    oList.Add(sb.ToString)
    oList.Add("delete from tblSyncTables where TableName='" & cTableName & "'")
    oList.Add("Insert into tblSyncTables values ('" & cTableName & "',1)")
    Return oList
  End Function
End Class
