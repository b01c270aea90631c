' Describes one part placed on a dashboard: which dashboard item it shows, for which user, and as
' what kind of chart. It also supplies the SQLite statements that create its table.
' GetCreateSQLite returns a table definition, two indexes and the tblSyncTables registration,
' which are meant to run in that order.
Imports System.ComponentModel
Imports System.Reflection.Emit
Imports System.Runtime.Serialization
Imports System.Text
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core


Public Class DashboardPartModel
    Inherits ListBaseModel

    <DataMember>
    Public Property DashboardPart As Guid = Guid.NewGuid

    <DataMember>
    Public Property DashboardPartDsc As String = ""

    <DataMember>
    Public Property DashboardItem As Guid = Guid.Empty

    <DataMember>
    Public Property UserID As Guid = Guid.Empty

    <DataMember>
    Public Property ChartType As Integer = ChartTypeEnum.Pie

    Public Enum ChartTypeEnum
        <Description("Pie")>
        Pie = 1
        <Description("Bar")>
        Bar
        <Description("Line")>
        Line
    End Enum


Public Sub New()

End Sub

Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

Dim TableName As String = "tblDashboardPart"
If UseMasterDatabase Then
TableName &= "Master"
End If

Dim ReturnList As New List(Of String)()
Dim SB As New StringBuilder()

' Unlike the tables of the record-card models, this one has no Archive column.
SB.AppendLine("CREATE TABLE " & TableName & "(")
SB.AppendLine("  [DashboardPart] [text]  Not NULL Primary Key, ")
        SB.AppendLine("  [DashboardPartDsc] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [DashboardItem] [text]  Not NULL, ")
        SB.AppendLine("  [UserID] [text]  Not NULL, ")
        SB.AppendLine("  [ChartType] [int]  Not NULL, ")
        SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
ReturnList.Add(SB.ToString)

        SB = New StringBuilder()
        ' The indexes on DashboardItem and UserID speed up lookups of parts filtered by item or by
        ' user.
        SB.AppendLine("CREATE INDEX " & TableName & "_DashboardItem On " & TableName & " (DashboardItem)")
        ReturnList.Add(SB.ToString)

        SB = New StringBuilder()
        SB.AppendLine("CREATE INDEX " & TableName & "_UserID On " & TableName & " (UserID)")
        ReturnList.Add(SB.ToString)

        ' Deleting and then inserting leaves a single registration row for this table name, with
        ' the value 1.
        ReturnList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ReturnList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return ReturnList

    End Function

End Class
