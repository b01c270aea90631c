' Links a report discipline to an optional report comment and builds the matching SQLite table,
' with an index on each link. ReportDisciplineModel.AddReportDisciplineComment creates instances
' with ReportDiscipline set to the parent's key, while ReportComment starts as Nothing until
' assigned.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' Archive is declared with Shadows, so reading it through a ListBaseModel reference gives the base
''' member rather than this property.
''' </summary>
Public Class ReportDisciplineCommentModel
  Inherits ListBaseModel

  ''' <summary>
  ''' ReportDisciplineComment
  ''' </summary>
  <DataMember>
  Public Property ReportDisciplineComment As Guid = Guid.NewGuid

  ''' <summary>
  ''' ReportDiscipline
  ''' </summary>
  <DataMember>
  Public Property ReportDiscipline As Guid = Guid.Empty

  ''' <summary>
  ''' ReportComment
  ''' </summary>
  <DataMember> Public Property ReportComment As Guid?

  ''' <summary>
  ''' Archive
  ''' </summary>
  <DataMember>
  Public Shadows Property Archive As Boolean = False

  ''' <summary>
  ''' Register a new ReportDisciplineComment
  ''' </summary>
  Public Sub New()

  End Sub


  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblReportDisciplineComment"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Dim subSQLList As List(Of String) = New List(Of String)
    Dim subsbSQL As StringBuilder = New StringBuilder
    subsbSQL.AppendLine("CREATE TABLE " & TableName & "(")
    subsbSQL.AppendLine("  [ReportDisciplineComment] [text]  Not NULL Primary Key, ")
    subsbSQL.AppendLine("  [ReportDiscipline] [text]  Not NULL, ")
    ' ReportComment is a nullable Guid on the model, so unlike ReportDiscipline this column allows
    ' NULL.
    subsbSQL.AppendLine("  [ReportComment] [text]  NULL, ")
    subsbSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
    subsbSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    subsbSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    subsbSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    subSQLList.Add(subsbSQL.ToString)

    ' Each index is built in a fresh StringBuilder so every list entry holds exactly one
    ' statement; both follow the CREATE TABLE they depend on.
    subsbSQL = New StringBuilder
    subsbSQL.AppendLine("CREATE INDEX " & TableName & "_ReportComment On " & TableName & " (ReportComment)")
    subSQLList.Add(subsbSQL.ToString)

    subsbSQL = New StringBuilder
    subsbSQL.AppendLine("CREATE INDEX " & TableName & "_ReportDiscipline On " & TableName & " (ReportDiscipline)")
    subSQLList.Add(subsbSQL.ToString)

    ' Deleting first keeps one tblSyncTables row per table name.
    subSQLList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    subSQLList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return subSQLList
  End Function


End Class
