' Holds a vision workflow record with its key, description and child steps. The overrides supply
' the record card base with its display text, table name and key. The constructor clears Archive
' and creates the empty step list that AddVisionWorkflowItem appends to. GetCreateSQLite builds
' the table and sync registration; steps have no column here, since each step row carries the
' workflow key.
Option Explicit On
Option Strict On
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Imports System.Text

Public Class VisionWorkflowModel
  Inherits RecordCardBaseModel


#Region "Data Members"
  <DataMember()>
  Public Property VisionWorkflow As Guid = Guid.NewGuid
  <DataMember()>
  Public Property VisionWorkflowDsc As String = ""
  <DataMember()>
  Public Property VisionWorkflowItemModels As List(Of VisionWorkflowItemModel)
#End Region

  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return VisionWorkflowDsc
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblVisionWorkflow"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return VisionWorkflow
    End Get
  End Property

  Public Sub New()
    MyBase.New
    Me.Archive = False
    Me.VisionWorkflowItemModels = New List(Of VisionWorkflowItemModel)
  End Sub

  ''' <summary>
  ''' Applies the "Master" suffix when asked, creates the table, then deletes and reinserts its
  ''' tblSyncTables row so that repeated runs leave one row.
  ''' </summary>
  Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim lReturn As New List(Of String)
    Dim strTableName = "tblVisionWorkflow"
    Dim sql As New StringBuilder
    If (UseMasterDatabase = True) Then
      strTableName = strTableName & "Master"
    End If
    sql.AppendLine("CREATE TABLE " & strTableName & "(")
    sql.AppendLine("  [VisionWorkflow] [text]  Not NULL Primary Key, ")
    sql.AppendLine("  [VisionWorkflowDsc] [nvarchar]  Not NULL, ")
    sql.AppendLine("  [Archive] [bit]  Not NULL, ")
    sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    lReturn.Add(sql.ToString)

    lReturn.Add("delete from tblSyncTables where TableName='" & strTableName & "'")
    lReturn.Add("Insert into tblSyncTables values ('" & strTableName & "',1)")
    Return lReturn
  End Function

  ''' <summary>
  ''' Creates a step and links it by copying this workflow's key. It appends the step to the list
  ''' and returns it for the caller to fill in. Steps added earlier keep the old key if
  ''' VisionWorkflow changes later.
  ''' </summary>
  Public Function AddVisionWorkflowItem() As VisionWorkflowItemModel
    Dim lReturn As New VisionWorkflowItemModel
    lReturn.VisionWorkflow = Me.VisionWorkflow
    Me.VisionWorkflowItemModels.Add(lReturn)
    Return lReturn
  End Function
End Class
