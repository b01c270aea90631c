' Describes a report technique category, a single description with a Guid key, and supplies the
' SQLite script for its table. The overridden properties give the record-card base type its
' display text, table name and key. GetCreateSQLite is shared and returns the create statement
' followed by the tblSyncTables delete and insert, in that order.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Imports System.Text
Public Class ReportTechniqueCategoryModel
  Inherits RecordCardBaseModel

#Region "Model Members"
  <DataMember>
  Public Property ReportTechniqueCategory As Guid

  <DataMember>
  Public Property CategoryDsc As String
#End Region

#Region "Get Create Scripts"

  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      ' Display text is the category description itself, which is empty for a new instance.
      Return Me.CategoryDsc
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      ' A fixed name without the Master suffix that GetCreateSQLite can add.
      Return "tblReportTechniqueCategory"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return Me.ReportTechniqueCategory
    End Get
  End Property

  Public Sub New()
    Me.ReportTechniqueCategory = Guid.NewGuid
    Me.CategoryDsc = ""
    ' Archive is not declared in this class, but it is set to False here and written to its own
    ' NOT NULL column by the script.
    Me.Archive = False
  End Sub

#Region "*** Create SQLite Database Script ***"
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim _CreateList As New List(Of String)
    Dim _Table As String = "tblReportTechniqueCategory"
    If UseMasterDatabase = True Then _Table &= "Master"
    Dim sb As New StringBuilder
    sb.AppendLine("CREATE TABLE " & _Table & "(")
    sb.AppendLine("  [ReportTechniqueCategory] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [CategoryDsc] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [Archive] [bit]  Not NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    _CreateList.Add(sb.ToString)
    _CreateList.Add("delete from tblSyncTables where TableName='" & _Table & "'")
    _CreateList.Add("Insert into tblSyncTables values ('" & _Table & "',1)")
    Return _CreateList
  End Function
#End Region

#End Region

End Class
