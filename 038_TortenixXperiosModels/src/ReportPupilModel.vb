' Holds one pupil's report for a report period: teacher and manager comments, a status code,
' authoriser and teacher Guids, the notification time, and the source record it belongs to.
' SourceType and SourceID identify the source, alongside a nullable Guid column for each kind of
' source. The nested SourceTypeEnum and ReportStatusEnum supply the allowed numeric and
' single-letter values. GetCreateSQLite returns statements to run in order: create the table,
' build eight single-column indexes, then replace this table's tblSyncTables row.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Imports System.Text
Public Class ReportPupilModel
  Inherits ListBaseModel

#Region "Model Members"
  <DataMember>
  Public Property ReportPupil As Guid

  <DataMember>
  Public Property ReportPeriod As Guid

  ''' <summary>
  ''' Stored as a plain Integer rather than the enum type, so any number round-trips; the
  ''' constructor default of 1 equals SourceTypeEnum.TuitionApplicant.
  ''' </summary>
  <DataMember>
  Public Property SourceType As Integer

  <DataMember>
  Public Property SourceID As Guid

  <DataMember>
  Public Property ReportTeacherComment As String

  <DataMember>
  Public Property ReportManagerAnnotation As String

  <DataMember>
  Public Property ReportManagerComment As String

  ''' <summary>
  ''' Each nullable Guid or Date property here maps to a column that allows NULL in the script, and
  ''' every other property maps to a NOT NULL column.
  ''' </summary>
  <DataMember>
  Public Property ReportAuthorisedBy As Guid?

  <DataMember>
  Public Property ReportStatus As String

  <DataMember>
  Public Property ReportTeacherID As Guid

  <DataMember>
  Public Property NotificationSent As Date?

  <DataMember>
  Public Property TuitionApplicant As Guid?

  <DataMember>
  Public Property AuditionApplicant As Guid?

  <DataMember>
  Public Property EventDelegate As Guid?

  <DataMember>
  Public Property StudyMember As Guid?

  <DataMember>
  Public Property GroupMemberID As Guid?
#End Region

#Region "Get Create Scripts"
  ''' <summary>
  ''' The values are set explicitly and are not in declaration order (1, 11, 12, 13, 2), so stored
  ''' numbers stay fixed if members are reordered. Description gives each member its display text.
  ''' </summary>
  Public Enum SourceTypeEnum
    <ComponentModel.Description("Tuition Applicant")>
    TuitionApplicant = 1

    <ComponentModel.Description("Audition Applicant")>
    AuditionApplicant = 11

    <ComponentModel.Description("Event Delegate")>
    EventDelegate = 12

    <ComponentModel.Description("Study Member")>
    StudyMember = 13

    <ComponentModel.Description("Group Member")>
    GroupMember = 2

  End Enum

  ''' <summary>
  ''' VB enums hold only integral values, so the status codes are string constants in a class.
  ''' ReportStatus stores one of these letters, and a new report starts as WithTeacher, "T".
  ''' </summary>
  Public Class ReportStatusEnum
    Public Const Authorised As String = "A"
    Public Const Complete As String = "C"
    Public Const WithManager As String = "M"
    Public Const WithTeacher As String = "T"

  End Class

  Public Sub New()
    Me.ReportPupil = Guid.NewGuid
    Me.ReportPeriod = Guid.Empty
    Me.SourceType = 1
    Me.SourceID = Guid.Empty
    Me.ReportTeacherComment = ""
    Me.ReportManagerAnnotation = ""
    Me.ReportManagerComment = ""
    ' Nothing leaves the authoriser and each optional source link unset, matching the columns that
    ' allow NULL.
    Me.ReportAuthorisedBy = Nothing
    Me.ReportStatus = ReportStatusEnum.WithTeacher
    Me.ReportTeacherID = Guid.Empty
    Me.NotificationSent = Nothing
    Me.TuitionApplicant = Nothing
    Me.AuditionApplicant = Nothing
    Me.EventDelegate = Nothing
    Me.StudyMember = Nothing
    Me.GroupMemberID = Nothing
  End Sub

#Region "*** Create SQLite Database Script ***"
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim _CreateList As New List(Of String)
    Dim _Table As String = "tblReportPupil"
    If UseMasterDatabase = True Then _Table &= "Master"
    Dim sb As New StringBuilder
    sb.AppendLine("CREATE TABLE " & _Table & "(")
    sb.AppendLine("  [ReportPupil] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [ReportPeriod] [text]  Not NULL, ")
    sb.AppendLine("  [SourceType] [int]  Not NULL, ")
    sb.AppendLine("  [SourceID] [text]  Not NULL, ")
    sb.AppendLine("  [ReportTeacherComment] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [ReportManagerAnnotation] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [ReportManagerComment] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [ReportAuthorisedBy] [text]  NULL, ")
    sb.AppendLine("  [ReportStatus] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [ReportTeacherID] [text]  Not NULL, ")
    sb.AppendLine("  [NotificationSent] [datetime]  NULL, ")
    sb.AppendLine("  [TuitionApplicant] [text]  NULL, ")
    sb.AppendLine("  [AuditionApplicant] [text]  NULL, ")
    sb.AppendLine("  [EventDelegate] [text]  NULL, ")
    sb.AppendLine("  [StudyMember] [text]  NULL, ")
    sb.AppendLine("  [GroupMemberID] [text]  NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    _CreateList.Add(sb.ToString)
    sb = New StringBuilder
    ' Each index is a separate statement placed after CREATE TABLE, since the table must exist
    ' first. Each index name is the table name plus the column, so the Master table's indexes get
    ' distinct names.
    sb.AppendLine("CREATE INDEX " & _Table & "_AuditionApplicant On " & _Table & " (AuditionApplicant)")
    _CreateList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & _Table & "_ReportAuthorisedBy On " & _Table & " (ReportAuthorisedBy)")
    _CreateList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & _Table & "_EventDelegate On " & _Table & " (EventDelegate)")
    _CreateList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & _Table & "_GroupMemberID On " & _Table & " (GroupMemberID)")
    _CreateList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & _Table & "_ReportPeriod On " & _Table & " (ReportPeriod)")
    _CreateList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & _Table & "_StudyMember On " & _Table & " (StudyMember)")
    _CreateList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & _Table & "_ReportTeacherID On " & _Table & " (ReportTeacherID)")
    _CreateList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & _Table & "_TuitionApplicant On " & _Table & " (TuitionApplicant)")
    _CreateList.Add(sb.ToString)
    ' As in the other scripts, any existing tblSyncTables row for this table name is deleted
    ' before a new one with the value 1 is inserted, so repeated registration leaves a single row.
    _CreateList.Add("delete from tblSyncTables where TableName='" & _Table & "'")
    _CreateList.Add("Insert into tblSyncTables values ('" & _Table & "',1)")
    Return _CreateList
  End Function
#End Region

#End Region

End Class
