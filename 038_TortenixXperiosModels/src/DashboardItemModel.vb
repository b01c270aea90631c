' Describes one dashboard query item: which stored query it draws on and how its X and Y axis
' columns are grouped or aggregated. It also supplies the SQLite statements that build its table.
' The record-card overrides give the inherited base the description, the fixed table name and the
' identifying Guid. GetCreateSQLite is shared, so it needs no instance, and it returns its
' statements in the order they must run: table, then index, then sync registration.
Imports System.ComponentModel
Imports System.Reflection.Emit
Imports System.Runtime.Serialization
Imports System.Text
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core

Public Class DashboardItemModel
    Inherits RecordCardBaseModel

    <DataMember>
    Public Property DashboardItem As Guid = Guid.NewGuid

    <DataMember>
    Public Property DashboardItemDsc As String = ""

    <DataMember>
    Public Property QueryID As Guid = Guid.Empty

    <DataMember>
    Public Property XAxisOperator As Integer = XAxisOperatorEnum.None

    <DataMember>
    Public Property XAxisColumn As String = ""

    <DataMember>
    Public Property YAxisOperator As Integer = YAxisOperatorEnum.None

    <DataMember>
    Public Property YAxisColumn As String = ""

Public Overrides ReadOnly Property RecordTypeDsc As String
Get
            Return DashboardItemDsc
End Get
End Property

Public Overrides ReadOnly Property RecordTypeTable As String
Get
' Always the base name; the Master suffix that GetCreateSQLite can add does not show up here.
Return "tblDashboardItem"
End Get
End Property

Public Overrides ReadOnly Property RecordUniqueID As Guid
Get
            Return DashboardItem
End Get
End Property

''' <summary>
''' Members take the default values 0 to 4, and the Description text gives each one a display label.
''' </summary>
Public Enum XAxisOperatorEnum
        <Description("None")>
        None
        <Description("Sum")>
        Sum
        <Description("Count")>
        Count
        <Description("Month")>
        Month
        <Description("Day")>
        Day
    End Enum

    Public Enum YAxisOperatorEnum
        <Description("None")>
        None
        <Description("Sum")>
        Sum
        <Description("Count")>
        Count
        <Description("Month")>
        Month
        <Description("Day")>
        Day
    End Enum

    Public Sub New()
        Me.Archive = False
    End Sub
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim TableName As String = "tblDashboardItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim ReturnList As New List(Of String)()
        Dim SB As New StringBuilder()

        SB.AppendLine("CREATE TABLE " & TableName & "(")
        SB.AppendLine("  [DashboardItem] [text]  Not NULL Primary Key, ")
        SB.AppendLine("  [DashboardItemDsc] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [QueryID] [text]  Not NULL, ")
        SB.AppendLine("  [XAxisOperator] [int]  Not NULL, ")
        SB.AppendLine("  [XAxisColumn] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [YAxisOperator] [int]  Not NULL, ")
        SB.AppendLine("  [YAxisColumn] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [Archive] [bit]  Not NULL, ")
        SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        ReturnList.Add(SB.ToString)

        SB = New StringBuilder()
        SB.AppendLine("CREATE INDEX " & TableName & "_QueryID On " & TableName & " (QueryID)")
        ReturnList.Add(SB.ToString)

        ' Deleting any existing row for this table before inserting leaves one tblSyncTables entry
        ' per name when the script is rerun; with UseMasterDatabase True, both statements target
        ' 'tblDashboardItemMaster'.
        ReturnList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ReturnList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return ReturnList

    End Function
End Class
