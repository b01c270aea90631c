' Describes one item of a vision assignment as a serializable record and produces the SQLite
' statements that create its table. The constructor gives each new item its own Guid key and fills
' the other fields with values that the NOT NULL columns accept, so only AssignmentDate starts
' empty. GetCreateSQLite is shared and needs no instance, and callers run its statements in the
' order it returns them.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class VisionAssignmentItemModel
  Inherits ListBaseModel

#Region "Constructors"

  Public Sub New()
    ' Each new item starts with its own primary key value, so the caller does not have to assign
    ' one.
    _VisionAssignmentItem = Guid.NewGuid()
    ' Assigning Nothing to a Guid gives Guid.Empty rather than null, so the parent link reads as
    ' empty until a caller sets it, as AddVisionAssignmentItem on the assignment model does.
    _VisionAssignment = Nothing
    _VisionWorkflowItem = Nothing
    _TortenixFormXML = ""
    _Venue = ""
    _Complete = False
    ' Assigning Nothing to a Date? leaves it null, which matches the nullable AssignmentDate
    ' column.
    _AssignmentDate = Nothing

  End Sub

#End Region

#Region "Properties"

  <DataMember()>
  Public Property VisionAssignmentItem As Guid

  <DataMember()>
  Public Property VisionAssignment As Guid

  <DataMember()>
  Public Property VisionWorkflowItem As Guid

  <DataMember()>
  Public Property TortenixFormXML As String

  <DataMember()>
  Public Property Venue As String

  <DataMember()>
  Public Property Complete As Boolean

  <DataMember()>
  Public Property AssignmentDate As Date?

#End Region

#Region "Public Methods"

  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

    Dim TableName As String

    TableName = "tblVisionAssignmentItem"
    ' With True, every name built from TableName gets the suffix, for example
    ' tblVisionAssignmentItemMaster and the index tblVisionAssignmentItemMaster_VisionAssignment.
    ' Index names are unique across a SQLite database, so the master and ordinary copies cannot
    ' clash.
    If UseMasterDatabase = True Then TableName &= "Master"

    Dim List As New List(Of String)

    Dim sb As New StringBuilder
    sb.AppendLine("CREATE TABLE " & TableName & "(")
    sb.AppendLine("  [VisionAssignmentItem] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [VisionAssignment] [text]  Not NULL, ")
    sb.AppendLine("  [VisionWorkflowItem] [text]  Not NULL, ")
    sb.AppendLine("  [TortenixFormXML] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [Venue] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [Complete] [bit]  Not NULL, ")
    sb.AppendLine("  [AssignmentDate] [datetime]  NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    List.Add(sb.ToString)

    sb = New StringBuilder
    ' The indexes refer to the table, so they must come after the CREATE TABLE statement in the
    ' list.
    sb.AppendLine("CREATE INDEX " & TableName & "_VisionAssignment On " & TableName & " (VisionAssignment)")
    List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_VisionWorkflowItem On " & TableName & " (VisionWorkflowItem)")
    List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_VisionAssignmentVisionWorkflowItem On " & TableName & " (VisionAssignment,VisionWorkflowItem)")
    List.Add(sb.ToString)

    ' The delete runs before the insert, so running the script again leaves a single registration
    ' row for this table name.
    List.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    List.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return List

  End Function

#End Region

End Class
