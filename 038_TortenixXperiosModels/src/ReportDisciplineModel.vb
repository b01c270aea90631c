Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' A report discipline owning two child lists, comments and techniques. Each child keeps the
''' discipline key in its own ReportDiscipline property.
''' </summary>
Public Class ReportDisciplineModel
  Inherits RecordCardBaseModel

  ''' <summary>
  ''' ReportDiscipline
  ''' </summary>
  <DataMember>
  Public Property ReportDiscipline As Guid = Guid.NewGuid

  ''' <summary>
  ''' Report dsc
  ''' </summary>
  <DataMember>
  Public Property DisciplineDsc As String = ""

  ''' <summary>
  ''' Comments
  ''' </summary>
  <DataMember>
  Public Property ReportDisciplineCommentModels As List(Of ReportDisciplineCommentModel) = New List(Of ReportDisciplineCommentModel)

  ''' <summary>
  ''' Techniques
  ''' </summary>
  <DataMember>
  Public Property ReportDisciplineTechniqueModels As List(Of ReportDisciplineTechniqueModel) = New List(Of ReportDisciplineTechniqueModel)


  ''' <summary>
  ''' Record Type Dsc to track Database Changes in DB Header
  ''' </summary>
  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return DisciplineDsc
    End Get
  End Property

  ''' <summary>
  ''' Record Type Table to track Database Changes in DB Header
  ''' </summary>
  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblReportDiscipline"
    End Get
  End Property

  ''' <summary>
  ''' Record Unique Id used to track Database Changes in DB Header and show a unique entry on a listbox
  ''' </summary>
  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return ReportDiscipline
    End Get
  End Property

  ''' <summary>
  ''' Register a new Report Discipline
  ''' </summary>
  Public Sub New()
    ' New disciplines start unarchived.
    Archive = False
  End Sub


  ''' <summary>
  ''' Creates only the discipline row and no indexes. Comment and technique links get their own
  ''' tables from their model classes.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblReportDiscipline"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Dim subSQLList As List(Of String) = New List(Of String)
    Dim subsbSQL As StringBuilder = New StringBuilder
    subsbSQL.AppendLine("CREATE TABLE " & TableName & "(")
    subsbSQL.AppendLine("  [ReportDiscipline] [text]  Not NULL Primary Key, ")
    subsbSQL.AppendLine("  [DisciplineDsc] [nvarchar]  Not NULL, ")
    subsbSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
    subsbSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    subsbSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    subsbSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    subSQLList.Add(subsbSQL.ToString)

    ' Deleting first leaves one tblSyncTables row for this name.
    subSQLList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    subSQLList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return subSQLList
  End Function


  ''' <summary>
  ''' Add Report Discipline comments
  ''' </summary>
  Public Function AddReportDisciplineComment() As ReportDisciplineCommentModel
    Dim model As ReportDisciplineCommentModel = New ReportDisciplineCommentModel
    ' This copies the discipline's current key. Children already added keep the old value if
    ' ReportDiscipline changes later.
    model.ReportDiscipline = ReportDiscipline
    ' The child is only added to the in-memory list and nothing is written to the database.
    Me.ReportDisciplineCommentModels.Add(model)
    Return model
  End Function


  ''' <summary>
  ''' Add Report Discipline technique
  ''' </summary>
  Public Function AddReportDisciplineTechnique() As ReportDisciplineTechniqueModel
    Dim model As ReportDisciplineTechniqueModel = New ReportDisciplineTechniqueModel
    ' Only ReportDiscipline is set here. ReportTechnique stays Guid.Empty and Position stays 0
    ' until the caller sets them.
    model.ReportDiscipline = ReportDiscipline
    Me.ReportDisciplineTechniqueModels.Add(model)
    Return model
  End Function

End Class
