' Holds one report period: a described date range tied to a service type, flags for open reporting
' and publishing, and a separate attendance date range. GetCreateSQLite is shared and returns
' statements to run in order: create the table, index ServiceType, then clear and re-add this
' table's row in tblSyncTables. Passing True for UseMasterDatabase makes every statement target
' tblReportPeriodMaster instead.
Imports System.Text
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Public Class ReportPeriodModel
  Inherits ListBaseModel

#Region "Model Members"
  <DataMember>
  Public Property ReportPeriod As Guid

  <DataMember>
  Public Property ReportPeriodDsc As String

  <DataMember>
  Public Property ServiceType As Guid

  <DataMember>
  Public Property FromDate As Date

  <DataMember>
  Public Property ToDate As Date

  <DataMember>
  Public Property OpenReporting As Boolean

  <DataMember>
  Public Property OpenPublish As Boolean

  <DataMember>
  Public Property AttendanceFromDate As Date

  <DataMember>
  Public Property AttendanceToDate As Date

  <DataMember>
  Public Property Archive As Boolean

#End Region

#Region "Get Create Scripts"

  Public Sub New()
    Me.ReportPeriod = Guid.NewGuid
    Me.ReportPeriodDsc = ""
    ' ServiceType starts as Guid.Empty, which the NOT NULL text column accepts, so an unset
    ' service type is stored rather than rejected.
    Me.ServiceType = Guid.Empty
    ' Each date reads Now separately, so FromDate and ToDate can differ by a few ticks instead of
    ' being exactly equal.
    Me.FromDate = Now
    Me.ToDate = Now
    Me.OpenReporting = False
    Me.OpenPublish = False
    Me.AttendanceFromDate = Now
    Me.AttendanceToDate = Now
    Me.Archive = False
  End Sub

#Region "*** Create SQLite Database Script ***"
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim _CreateList As New List(Of String)
    Dim _Table As String = "tblReportPeriod"
    If UseMasterDatabase = True Then _Table &= "Master"
    Dim sb As New StringBuilder
    sb.AppendLine("CREATE TABLE " & _Table & "(")
    sb.AppendLine("  [ReportPeriod] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [ReportPeriodDsc] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [ServiceType] [text]  Not NULL, ")
    sb.AppendLine("  [FromDate] [datetime]  Not NULL, ")
    sb.AppendLine("  [ToDate] [datetime]  Not NULL, ")
    sb.AppendLine("  [OpenReporting] [bit]  Not NULL, ")
    sb.AppendLine("  [OpenPublish] [bit]  Not NULL, ")
    sb.AppendLine("  [AttendanceFromDate] [datetime]  Not NULL, ")
    sb.AppendLine("  [AttendanceToDate] [datetime]  Not NULL, ")
    sb.AppendLine("  [Archive] [bit]  Not NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    _CreateList.Add(sb.ToString)
    sb = New StringBuilder
    ' The index name is the table name plus _ServiceType, so the Master table's index gets a
    ' distinct name and both tables can sit in one database.
    sb.AppendLine("CREATE INDEX " & _Table & "_ServiceType On " & _Table & " (ServiceType)")
    _CreateList.Add(sb.ToString)
    ' Deleting first leaves one tblSyncTables row for this table after the insert, even if it was
    ' registered before. The insert lists no columns, so tblSyncTables must have exactly two, with
    ' the name first.
    _CreateList.Add("delete from tblSyncTables where TableName='" & _Table & "'")
    _CreateList.Add("Insert into tblSyncTables values ('" & _Table & "',1)")
    Return _CreateList
  End Function
#End Region

#End Region

End Class
