' One time slot of an audition, with its capacity and the SQLite statements that create its table.
' AuditionModel.AddAuditionTimeSlot creates instances with Audition set to the parent's key, and
' the caller fills in the time, spaces and duration.
Imports System.Text
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class AuditionTimeSlotModel
    Inherits ListBaseModel

    <DataMember>
    Public Property AuditionTimeSlot As Guid = Guid.NewGuid

    <DataMember>
    Public Property Audition As Guid = System.Guid.Empty

    ''' <summary>
    ''' Defaults to the local time at construction until the caller sets the real slot time.
    ''' </summary>
    <DataMember>
    Public Property SlotTime As Date = Date.Now

    ''' <summary>
    ''' AvailableSpaces and AllocatedSpaces are Byte, so each holds 0 to 255 to fit its tinyint
    ''' column.
    ''' </summary>
    <DataMember>
    Public Property AvailableSpaces As Byte = 0

    <DataMember>
    Public Property AllocatedSpaces As Byte = 0

    <DataMember>
    Public Property Duration As Integer = 0

    ''' <summary>
    ''' Returns four statements: the table, one index on Audition for fetching an audition's slots,
    ''' then the tblSyncTables delete/insert pair that leaves one registration row per table name.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim _Table As String = "tblAuditionTimeSlot"
        If UseMasterDatabase Then _Table &= "Master"

        Dim _List As New List(Of String)

        Dim _SQL As New StringBuilder
        _SQL.AppendLine("CREATE TABLE " & _Table & "(")
        _SQL.AppendLine("  [AuditionTimeSlot] [text]  Not NULL Primary Key, ")
        _SQL.AppendLine("  [Audition] [text]  Not NULL, ")
        _SQL.AppendLine("  [SlotTime] [datetime]  Not NULL, ")
        _SQL.AppendLine("  [AvailableSpaces] [tinyint]  Not NULL, ")
        _SQL.AppendLine("  [AllocatedSpaces] [tinyint]  Not NULL, ")
        _SQL.AppendLine("  [Duration] [int]  Not NULL, ")
        _SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        _SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        _SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_Audition On " & _Table & " (Audition)")
        _List.Add(_SQL.ToString)

        _List.Add("delete from tblSyncTables where TableName='" & _Table & "'")
        _List.Add("Insert into tblSyncTables values ('" & _Table & "',1)")

        Return _List
    End Function

End Class
