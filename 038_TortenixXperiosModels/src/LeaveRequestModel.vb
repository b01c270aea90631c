' Holds one leave request as a serializable record linked to a non-working-time entry by Guid, and
' builds the SQLite statements that set up its table. GetCreateSQLite returns the statements in
' the order they must run: create the table, index it on NonWorkingTime, then replace the table's
' row in tblSyncTables.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LeaveRequestModel
    Inherits ListBaseModel

    <DataMember> Public Property LeaveRequest As Guid = Guid.NewGuid
    <DataMember> Public Property NonWorkingTime As Guid = Guid.Empty
    <DataMember> Public Property RequestDate As DateTime = Date.Now
    <DataMember> Public Property Approved As Boolean = False
    ''' <summary>
    ''' Both response fields start as Nothing, which matches the only two of this class's columns
    ''' that are declared NULL in the table below.
    ''' </summary>
    <DataMember> Public Property ResponseDate As DateTime? = Nothing
    <DataMember> Public Property ResponseBy As DateTime? = Nothing

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim TableName As String = "tblLeaveRequest"
        ' With True the name becomes tblLeaveRequestMaster, and that same name also prefixes the
        ' index, giving tblLeaveRequestMaster_NonWorkingTime, and keys the sync row.
        If UseMasterDatabase = True Then TableName = TableName & "Master"

        Dim ReturnItem As New List(Of String)
        Dim sb As New Text.StringBuilder

        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [LeaveRequest] [text]  Not NULL Primary Key, ") '  Auto-Generated Unique ID
        sb.AppendLine("  [NonWorkingTime] [text]  Not NULL, ")
        sb.AppendLine("  [RequestDate] [datetime]  Not NULL, ") '  Now
        sb.AppendLine("  [Approved] [bit]  Not NULL, ") '  False
        sb.AppendLine("  [ResponseDate] [datetime]  NULL, ")
        sb.AppendLine("  [ResponseBy] [datetime]  NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        ReturnItem.Add(sb.ToString)

        sb = New Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_NonWorkingTime On " & TableName & " (NonWorkingTime)")
        ReturnItem.Add(sb.ToString)

        'ITEM: Insert Initial/Default Values
        ReturnItem.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ' The delete just before this insert keeps a single sync row per table name when the
        ' statement list is run again.
        ReturnItem.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return ReturnItem

    End Function

End Class
