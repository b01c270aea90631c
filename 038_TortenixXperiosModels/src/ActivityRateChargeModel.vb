' Holds the charges of one activity rate for one academic year, and builds the SQLite statements
' that create the matching table. The constructor zeroes every amount and limit so the Not NULL
' columns always receive a value. The banded fields hold three integer upper limits and three band
' charges (Band2 to Band4) alongside the base Charge. GetCreateSQLite follows the same order as
' the other models: table, indexes, then sync registration.
Imports System.Text
Imports System.Runtime.Serialization

Public Class ActivityRateChargeModel
    Inherits Core.ListBaseModel

    ''' <summary>
    ''' Only the row key is generated. ActivityRate and AcademicYear stay Guid.Empty until the
    ''' caller sets them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ActivityRateCharge = Guid.NewGuid
        ActivityRate = Guid.Empty
        AcademicYear = Guid.Empty
        Charge = 0
        BreakStartCharge = 0
        DepositCharge = 0
        DeliveryCharge = 0
        ' Three upper limits divide values into four bands. No Band1Charge property exists, so
        ' band charges start at Band2.
        Band1UpperLimit = 0
        Band2UpperLimit = 0
        Band3UpperLimit = 0
        Band2Charge = 0
        Band3Charge = 0
        Band4Charge = 0

    End Sub

    <DataMember>
    Property ActivityRateCharge() As Guid
    ''' <summary>
    ''' Unlike the plan-year model, ActivityRate here is a non-nullable Guid, matching its Not NULL
    ''' column.
    ''' </summary>
    <DataMember>
    Property ActivityRate() As Guid
    <DataMember>
    Property AcademicYear() As Guid
    <DataMember>
    Property Charge() As Decimal
    <DataMember>
    Property BreakStartCharge() As Decimal
    <DataMember>
    Property DepositCharge() As Decimal
    <DataMember>
    Property DeliveryCharge() As Decimal
    <DataMember>
    Property Band1UpperLimit() As Integer
    <DataMember>
    Property Band2UpperLimit() As Integer
    <DataMember>
    Property Band3UpperLimit() As Integer
    <DataMember>
    Property Band2Charge() As Decimal
    <DataMember>
    Property Band3Charge() As Decimal
    <DataMember>
    Property Band4Charge() As Decimal


#Region "SQLite"
	''' <summary>
	''' Returns unexecuted statements, and the caller must run them in order. A True argument gives
	''' the table name tblActivityRateChargeMaster, and every index name follows it.
	''' </summary>
	Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblActivityRateCharge"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim SQLList As New List(Of String)
        Dim SQL As New System.Text.StringBuilder
        SQL.AppendLine("CREATE TABLE " & TableName & "(")
        SQL.AppendLine("  [ActivityRateCharge] [text]  Not NULL Primary Key, ")
        SQL.AppendLine("  [ActivityRate] [text]  Not NULL, ")
        SQL.AppendLine("  [AcademicYear] [text]  Not NULL, ")
        SQL.AppendLine("  [Charge] [money]  Not NULL, ")
        SQL.AppendLine("  [BreakStartCharge] [money]  Not NULL, ")
        SQL.AppendLine("  [DepositCharge] [money]  Not NULL, ")
        SQL.AppendLine("  [DeliveryCharge] [money]  Not NULL, ")
        SQL.AppendLine("  [Band1UpperLimit] [int]  Not NULL, ")
        SQL.AppendLine("  [Band2UpperLimit] [int]  Not NULL, ")
        SQL.AppendLine("  [Band3UpperLimit] [int]  Not NULL, ")
        SQL.AppendLine("  [Band2Charge] [money]  Not NULL, ")
        SQL.AppendLine("  [Band3Charge] [money]  Not NULL, ")
        SQL.AppendLine("  [Band4Charge] [money]  Not NULL, ")
        SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        SQLList.Add(SQL.ToString)

        SQL = New System.Text.StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_AcademicYear On " & TableName & " (AcademicYear)")
        SQLList.Add(SQL.ToString)

        SQL = New System.Text.StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_ActivityRate On " & TableName & " (ActivityRate)")
        SQLList.Add(SQL.ToString)

        SQL = New System.Text.StringBuilder
        ' The composite (ActivityRate, AcademicYear) index matches lookups of one rate's charges
        ' for a given year. It also covers lookups by ActivityRate alone.
        SQL.AppendLine("CREATE INDEX " & TableName & "_ActivityRateAcademicYear On " & TableName & " (ActivityRate,AcademicYear)")
        SQLList.Add(SQL.ToString)

        ' The delete-then-insert pair leaves exactly one tblSyncTables row for this table when
        ' rerun. The value written here is 1, not the 3 used by the plan-year table.
        SQLList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        SQLList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")


        Return SQLList
    End Function
#End Region
End Class
