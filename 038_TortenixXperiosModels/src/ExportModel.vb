' Holds one export definition: a description, the query it belongs to, a numeric export type, a
' definition text, a target file name and an archive flag, all marked for data-contract
' serialization. The shared GetCreateSQLite builds the SQLite scripts for its table: a CREATE
' TABLE whose columns follow the properties, an index on QueryID, then a delete-and-insert pair
' that registers the table in tblSyncTables. The scripts must run in list order, because the index
' and the registration refer to the table the first script creates.
Imports System.Text
Imports System.Runtime.Serialization
Imports System.ComponentModel

Public Class ExportModel : Inherits Core.ListBaseModel


    <DataMember>
    Public Property ExportID As Guid = System.Guid.NewGuid

    <DataMember>
    Public Property ExportDsc As String = ""

    <DataMember>
    Public Property QueryID As Guid = Guid.Empty


    ''' <summary>
    ''' Kept as an Integer so it maps to the int column. The default is Text, which is 1.
    ''' </summary>
    <DataMember>
    Public Property ExportType As Integer = ExportTypeEnum.Text

    <DataMember>
    Public Property ExportDefinition As String = ""

    <DataMember>
    Public Property ExportFileName As String = ""

    <DataMember>
    Public Property Archive As Boolean = False

    Public Overloads Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim Scripts As New List(Of String)
        Dim SB As StringBuilder
        Dim TableName As String = "tblExport"
        ' With True the name becomes tblExportMaster, and the index name below follows it as
        ' tblExportMaster_QueryID.
        If UseMasterDatabase Then TableName &= "Master"

        SB = New StringBuilder
        SB.AppendLine("CREATE TABLE " & TableName & "(")
        SB.AppendLine("  [ExportID] [text]  Not NULL Primary Key, ")
        SB.AppendLine("  [ExportDsc] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [QueryID] [text]  Not NULL, ")
        SB.AppendLine("  [ExportType] [int]  Not NULL, ")
        SB.AppendLine("  [ExportDefinition] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [ExportFileName] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [Archive] [bit]  Not NULL, ")
        SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Scripts.Add(SB.ToString)

        SB = New StringBuilder
        SB.AppendLine("CREATE INDEX " & TableName & "_QueryID On " & TableName & " (QueryID)")
        Scripts.Add(SB.ToString)

        ' Deleting first leaves one registration row per table name when the scripts are rerun.
        ' The positional insert needs tblSyncTables to have exactly two columns in this order.
        Scripts.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        Scripts.Add("Insert into tblSyncTables values ('" & TableName & "',2)")

        Return Scripts
    End Function

    Public Enum ExportTypeEnum
        <Description("Text")>
        Text = 1

        <Description("CSV")>
        CSV = 2

        <Description("Report")>
        Report = 3
    End Enum

End Class
