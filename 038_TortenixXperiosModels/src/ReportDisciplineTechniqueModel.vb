' Links a report discipline to a report technique with a list position, and builds the matching
' SQLite table. ReportDisciplineModel.AddReportDisciplineTechnique sets ReportDiscipline from its
' parent; ReportTechnique stays Guid.Empty until assigned, and both link columns are NOT NULL, so
' an unset link is stored as Guid.Empty rather than NULL.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' Position is declared with Shadows, so code typed as ListBaseModel reads the base Position, not
''' this one.
''' </summary>
Public Class ReportDisciplineTechniqueModel
  Inherits ListBaseModel

  ''' <summary>
  ''' ReportDisciplineTechnique
  ''' </summary>
  <DataMember>
  Public Property ReportDisciplineTechnique As Guid = Guid.NewGuid

  ''' <summary>
  ''' ReportDiscipline
  ''' </summary>
  <DataMember>
  Public Property ReportDiscipline As Guid = Guid.Empty

  ''' <summary>
  ''' ReportTechnique
  ''' </summary>
  <DataMember>
  Public Property ReportTechnique As Guid = Guid.Empty

  ''' <summary>
  ''' Position
  ''' </summary>
  <DataMember>
  Public Shadows Property Position As Integer = 0

  ''' <summary>
  ''' Archive
  ''' </summary>
  <DataMember>
  Public Property Archive As Boolean = False

  ''' <summary>
  ''' Register a new ReportDisciplineTechnique
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' With UseMasterDatabase True the table becomes tblReportDisciplineTechniqueMaster and both
  ''' indexes take that prefix; the list runs table, two indexes, then the sync-table row.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblReportDisciplineTechnique"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Dim subSQLList As List(Of String) = New List(Of String)
    Dim subsbSQL As StringBuilder = New StringBuilder
    subsbSQL.AppendLine("CREATE TABLE " & TableName & "(")
    subsbSQL.AppendLine("  [ReportDisciplineTechnique] [text]  Not NULL Primary Key, ")
    subsbSQL.AppendLine("  [ReportDiscipline] [text]  Not NULL, ")
    subsbSQL.AppendLine("  [ReportTechnique] [text]  Not NULL, ")
    subsbSQL.AppendLine("  [Position] [smallint]  Not NULL, ")
    subsbSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
    subsbSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    subsbSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    subsbSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    subSQLList.Add(subsbSQL.ToString)

    subsbSQL = New StringBuilder
    subsbSQL.AppendLine("CREATE INDEX " & TableName & "_ReportDiscipline On " & TableName & " (ReportDiscipline)")
    subSQLList.Add(subsbSQL.ToString)

    subsbSQL = New StringBuilder
    subsbSQL.AppendLine("CREATE INDEX " & TableName & "_ReportTechnique On " & TableName & " (ReportTechnique)")
    subSQLList.Add(subsbSQL.ToString)

    ' Deleting first leaves exactly one tblSyncTables row for this table name.
    subSQLList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    subSQLList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return subSQLList
  End Function


End Class
