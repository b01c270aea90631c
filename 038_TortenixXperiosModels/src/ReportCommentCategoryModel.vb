Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' Report Comment Category
''' </summary>
Public Class ReportCommentCategoryModel
  Inherits RecordCardBaseModel

  ''' <summary>
  ''' ReportCommentCategory
  ''' </summary>
  <DataMember>
  Public Property ReportCommentCategory As Guid = Guid.NewGuid

  ''' <summary>
  ''' Category Dsc
  ''' </summary>
  <DataMember>
  Public Property CategoryDsc As String = ""

  ''' <summary>
  ''' List of Report Comments
  ''' </summary>
  <DataMember>
  Public Property ReportCommentModels As List(Of ReportCommentModel) = New List(Of ReportCommentModel)

  ''' <summary>
  ''' Record Type Dsc to track Database Changes in DB Header
  ''' </summary>
  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return CategoryDsc
    End Get
  End Property

  ''' <summary>
  ''' Record Type Table to track Database Changes in DB Header
  ''' </summary>
  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      ' This must equal the base name used in GetCreateSQLite.
      Return "tblReportCommentCategory"
    End Get
  End Property

  ''' <summary>
  ''' Record Unique Id used to track Database Changes in DB Header and show a unique entry on a listbox
  ''' </summary>
  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return ReportCommentCategory
    End Get
  End Property

  ''' <summary>
  ''' Register a new ReportCommentCategory
  ''' </summary>
  Public Sub New()
    Archive = False
  End Sub


  ''' <summary>
  ''' Creates only the category row and no indexes. Comments in ReportCommentModels get their own
  ''' table from ReportCommentModel.GetCreateSQLite and link back through ReportCommentCategory.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblReportCommentCategory"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Dim subSQLList As List(Of String) = New List(Of String)
    Dim subsbSQL As StringBuilder = New StringBuilder
    subsbSQL.AppendLine("CREATE TABLE " & TableName & "(")
    subsbSQL.AppendLine("  [ReportCommentCategory] [text]  Not NULL Primary Key, ")
    subsbSQL.AppendLine("  [CategoryDsc] [nvarchar]  Not NULL, ")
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
  ''' Add a new report Comment
  ''' </summary>
  Public Function AddReportComment() As ReportCommentModel
    ' The new comment copies this category's current key. If ReportCommentCategory changes
    ' later, comments already added keep the old value.
    Dim model As ReportCommentModel = New ReportCommentModel
    model.ReportCommentCategory = ReportCommentCategory
    ' The comment is only added to the in-memory list and nothing is written to the database.
    ' Its Position stays 0 until the caller sets it.
    Me.ReportCommentModels.Add(model)
    Return model
  End Function


End Class
