' Holds one report comment's text, its category link and a list position, and builds the matching
' SQLite table. ReportCommentCategoryModel.AddReportComment creates instances with
' ReportCommentCategory set to its own key; a model made directly keeps Guid.Empty until assigned.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' Report Comment
''' </summary>
Public Class ReportCommentModel
  Inherits ListBaseModel

  ''' <summary>
  ''' ReportComment
  ''' </summary>
  <DataMember>
  Public Property ReportComment As Guid = Guid.NewGuid

  ''' <summary>
  ''' CommentText
  ''' </summary>
  <DataMember>
  Public Property CommentText As String = ""

  ''' <summary>
  ''' ReportCommentCategory
  ''' </summary>
  <DataMember>
  Public Property ReportCommentCategory As Guid = Guid.Empty

  ''' <summary>
  ''' Archive
  ''' </summary>
  <DataMember>
  Public Shadows Property Archive As Boolean = False

  ''' <summary>
  ''' Position
  ''' </summary>
  <DataMember>
  Public Shadows Property Position As Integer = 0

  ''' <summary>
  ''' Register a new ReportComment
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' With UseMasterDatabase True every name gets the Master suffix, for example
  ''' tblReportCommentMaster and index tblReportCommentMaster_ReportCommentCategory; the table
  ''' statement comes first because the index depends on it.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblReportComment"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Dim subSQLList As List(Of String) = New List(Of String)
    Dim subsbSQL As StringBuilder = New StringBuilder
    subsbSQL.AppendLine("CREATE TABLE " & TableName & "(")
    subsbSQL.AppendLine("  [ReportComment] [text]  Not NULL Primary Key, ")
    subsbSQL.AppendLine("  [CommentText] [nvarchar]  Not NULL, ")
    subsbSQL.AppendLine("  [ReportCommentCategory] [text]  Not NULL, ")
    ' Archive and Position are declared with Shadows, so code holding the object as ListBaseModel
    ' reads the base members, not the values these columns are filled from.
    subsbSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
    subsbSQL.AppendLine("  [Position] [smallint]  Not NULL, ")
    subsbSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    subsbSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    subsbSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    subSQLList.Add(subsbSQL.ToString)

    subsbSQL = New StringBuilder
    subsbSQL.AppendLine("CREATE INDEX " & TableName & "_ReportCommentCategory On " & TableName & " (ReportCommentCategory)")
    subSQLList.Add(subsbSQL.ToString)

    ' Deleting first leaves a single tblSyncTables row for this table name.
    subSQLList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    subSQLList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return subSQLList
  End Function


End Class
