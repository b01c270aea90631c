' Describes one dated installment of a payment schedule, tied to its parent by the PaymentSchedule
' Guid, and builds the SQLite statements that create its table. GetCreateSQLite returns an ordered
' list: the CREATE TABLE, two indexes, then a delete and an insert that register the table in
' tblSyncTables with the value 1. The statements must run in that order, because both indexes need
' the table to exist. StatusEnum holds the one-letter codes stored in Status.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Imports System.Text

Public Class PaymentScheduleLineModel
  Inherits ListBaseModel

#Region "Properties"

  <DataMember()>
  Public Property PaymentScheduleLine As Guid = Guid.NewGuid

  <DataMember()>
  Public Property PaymentSchedule As Guid = Guid.Empty

  <DataMember()>
  Public Property DueDate As Date = Date.Now

  <DataMember()>
  Public Property ScheduleDate As Date = Date.Now

  <DataMember()>
  Public Property ProcessDate As Date? = Nothing

  <DataMember()>
  Public Property Amount As Decimal = 0

  ''' <summary>
  ''' The default "E" is the same code as StatusEnum.CardExpired, so a new line reads as
  ''' card-expired until Status is set.
  ''' </summary>
  <DataMember()>
  Public Property Status As String = "E"

  <DataMember()>
  Public Property Notes As String = ""

  ''' <summary>
  ''' Attempts is a Byte stored as tinyint, so it holds 0 to 255.
  ''' </summary>
  <DataMember()>
  Public Property Attempts As Byte = 0

  <DataMember()>
  Public Property NotificationEmailSent As Date? = Nothing

#End Region

#Region "Constructors"

  Public Sub New()


  End Sub

#End Region

  Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)

    Dim TableName As String = "tblPaymentScheduleLine"

    If UseMasterDatabase Then
      ' For example, tblPaymentScheduleLine becomes tblPaymentScheduleLineMaster, and the index
      ' names built below follow it, as in tblPaymentScheduleLineMaster_PaymentSchedule.
      TableName = TableName & "Master"
    End If

    Dim SB As StringBuilder
    Dim SQL As New List(Of String)

    SB = New StringBuilder

    SB.AppendLine("CREATE TABLE " & TableName & "(")
    SB.AppendLine("  [PaymentScheduleLine] [text]  Not NULL Primary Key, ")
    SB.AppendLine("  [PaymentSchedule] [text]  Not NULL, ")
    SB.AppendLine("  [DueDate] [datetime]  Not NULL, ")
    SB.AppendLine("  [ScheduleDate] [datetime]  Not NULL, ")
    SB.AppendLine("  [ProcessDate] [datetime]  NULL, ")
    SB.AppendLine("  [Amount] [money]  Not NULL, ")
    SB.AppendLine("  [Status] [nchar]  Not NULL, ")
    SB.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [Attempts] [tinyint]  Not NULL, ")
    SB.AppendLine("  [NotificationEmailSent] [datetime]  NULL, ")
    SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

    SQL.Add(SB.ToString)

    SB = New StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_PaymentSchedule On " & TableName & " (PaymentSchedule)")

    SQL.Add(SB.ToString)

    SB = New StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_PaymentScheduleScheduleDateStatusNotificationEmailSentDueDateAmountAttempts On " & TableName & " (PaymentSchedule,ScheduleDate,Status,NotificationEmailSent,DueDate,Amount,Attempts)")

    SQL.Add(SB.ToString)

    ' The delete comes before the insert, so running the list again leaves one registration row
    ' for this table, not two.
    SQL.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    SQL.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return SQL

  End Function

  ''' <summary>
  ''' These are String constants, not an Enum, so they compare directly with the String Status
  ''' property.
  ''' </summary>
  Public Class StatusEnum
    Public Const CardExpired As String = "E"
    Public Const Failed As String = "F"
    Public Const Pending As String = "P"
    Public Const Queried As String = "Q"
    Public Const Successful As String = "S"
    Public Const ErrorInProcess As String = "X"

  End Class

End Class
