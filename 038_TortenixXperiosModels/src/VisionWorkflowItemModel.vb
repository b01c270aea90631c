' Holds one step of a vision workflow as a serializable list model. The step links to its parent
' workflow and optionally to a form or an observation, and carries ordering, predecessor,
' scheduling, responsibility and progress values. The nested constants and enum give the codes
' stored in ResponsibilityOf and VisionWorkflowItemType. A shared method returns the SQLite
' statements that build the matching table, three lookup indexes and a tblSyncTables registration
' row.
Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Text

Public Class VisionWorkflowItemModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Data Members"
  <DataMember()>
  Public Property VisionWorkflowItem As Guid = Guid.NewGuid
  <DataMember()>
  Public Property VisionWorkflow As Guid = Guid.Empty
  <DataMember()>
  Public Property VisionWorkflowItemDsc As String = ""
  <DataMember()>
  Public Property VisionWorkflowItemNo As Integer = 0
  <DataMember()>
  Public Property VisionWorkflowItemPredecessor As Integer = 0
  <DataMember()>
  Public Property VisionWorkflowItemType As Byte = 1
  <DataMember()>
  Public Property TortenixForm As Guid? = Nothing
  <DataMember()>
  Public Property VisionObservation As Guid? = Nothing
  <DataMember()>
  Public Property TaskDescription As String = ""
  <DataMember()>
  Public Property StartDateOffset As Integer = 0
  <DataMember()>
  Public Property ResponsibilityOf As String = ResponsibilityOfEnum.Moderator
  <DataMember()>
  Public Property Mandatory As Boolean = False
  <DataMember()>
  Public Property Duration As Integer = 0
  <DataMember()>
  Public Property Submitted As Date? = Nothing
  <DataMember()>
  Public Property Progress As Single = 0
#End Region


  ''' <summary>
  ''' Single-letter codes for ResponsibilityOf; as String constants they assign to that property and
  ''' its nvarchar column without conversion.
  ''' </summary>
  Public Class ResponsibilityOfEnum
    Public Const Moderator As String = "M"
    Public Const Teacher As String = "T"
  End Class

  ''' <summary>
  ''' Each numeric value is the byte kept in VisionWorkflowItemType; the Description attribute
  ''' supplies its display text.
  ''' </summary>
  Public Enum VisionWorkflowItemTypeEnum
    <Description("Form")> Form = 1
    <Description("Observation")> Observation = 2
    <Description("Task")> Task = 3
    <Description("Upload")> Upload = 4
  End Enum

  ''' <summary>
  ''' Returns the statements in run order: CREATE TABLE, three CREATE INDEX, then a delete and
  ''' insert on tblSyncTables. With UseMasterDatabase True, every name gets the "Master" suffix, for
  ''' example tblVisionWorkflowItemMaster and tblVisionWorkflowItemMaster_TortenixForm.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim lReturn As New List(Of String)
    Dim strTableName = "tblVisionWorkflowItem"
    Dim sql As New StringBuilder
    If (UseMasterDatabase = True) Then
      strTableName = strTableName & "Master"
    End If
    sql.AppendLine("CREATE TABLE " & strTableName & "(")
    sql.AppendLine("  [VisionWorkflowItem] [text]  Not NULL Primary Key, ")
    sql.AppendLine("  [VisionWorkflow] [text]  Not NULL, ")
    sql.AppendLine("  [VisionWorkflowItemDsc] [nvarchar]  Not NULL, ")
    sql.AppendLine("  [VisionWorkflowItemNo] [smallint]  Not NULL, ")
    sql.AppendLine("  [VisionWorkflowItemPredecessor] [smallint]  Not NULL, ")
    sql.AppendLine("  [VisionWorkflowItemType] [tinyint]  Not NULL, ")
    sql.AppendLine("  [TortenixForm] [text]  NULL, ")
    sql.AppendLine("  [VisionObservation] [text]  NULL, ")
    sql.AppendLine("  [TaskDescription] [nvarchar]  Not NULL, ")
    sql.AppendLine("  [StartDateOffset] [int]  Not NULL, ")
    sql.AppendLine("  [ResponsibilityOf] [nvarchar]  Not NULL, ")
    sql.AppendLine("  [Mandatory] [bit]  Not NULL, ")
    sql.AppendLine("  [Duration] [int]  Not NULL, ")
    sql.AppendLine("  [Submitted] [datetime]  NULL, ")
    sql.AppendLine("  [Progress] [real]  Not NULL, ")
    sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    lReturn.Add(sql.ToString)
    ' A fresh StringBuilder for each statement keeps every list entry a single statement.
    sql = New StringBuilder
    sql.AppendLine("CREATE INDEX " & strTableName & "_TortenixForm On " & strTableName & " (TortenixForm)")
    lReturn.Add(sql.ToString)
    sql = New StringBuilder
    sql.AppendLine("CREATE INDEX " & strTableName & "_VisionObservation On " & strTableName & " (VisionObservation)")
    lReturn.Add(sql.ToString)
    sql = New StringBuilder
    sql.AppendLine("CREATE INDEX " & strTableName & "_VisionWorkflow On " & strTableName & " (VisionWorkflow)")
    lReturn.Add(sql.ToString)

    ' Deleting before inserting means running the list again leaves one registration row for this
    ' table rather than a duplicate.
    lReturn.Add("delete from tblSyncTables where TableName='" & strTableName & "'")
    lReturn.Add("Insert into tblSyncTables values ('" & strTableName & "',1)")
    Return lReturn
  End Function

End Class
