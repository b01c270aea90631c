' Holds one link between a customer ID and a ZendevioID as serializable GUIDs, and builds ordered
' SQLite statements creating its table, three lookup indexes and one tblSyncTables row.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' Model for the customer association table.
''' </summary>
Public Class CustomerAssociationModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Each new instance gets a fresh GUID as its key, while both linked IDs start empty until set.
    ''' </summary>
    <DataMember>
    Public Property CustomerAssociation As Guid = Guid.NewGuid()

    <DataMember>
    Public Property CustomerID As Guid = Guid.Empty

    <DataMember>
    Public Property ZendevioID As Guid = Guid.Empty

#Region "Create SQL"

    ''' <summary>
    ''' Create an sql command for SQLite.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName = "tblCustomerAssociation"
        ' True yields tblCustomerAssociationMaster, so the table, index names and sync row all use
        ' the suffixed name.
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim SqlCommands As New List(Of String)
        Dim SQL As New StringBuilder

        ' The table must be created first, because the index statements that follow refer to it.
        SQL.AppendLine("CREATE TABLE " & TableName & "(")
        SQL.AppendLine("  [CustomerAssociation] [text]  Not NULL Primary Key, ")
        SQL.AppendLine("  [CustomerID] [text]  Not NULL, ")
        SQL.AppendLine("  [ZendevioID] [text]  Not NULL, ")
        SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        SqlCommands.Add(SQL.ToString)

        SQL = New StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_CustomerID On " & TableName & " (CustomerID)")
        SqlCommands.Add(SQL.ToString)


        SQL = New StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_ZendevioID On " & TableName & " (ZendevioID)")
        SqlCommands.Add(SQL.ToString)


        SQL = New StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_CustomerIDZendevioID On " & TableName & " (CustomerID,ZendevioID)")
        SqlCommands.Add(SQL.ToString)

        ' Deleting before inserting keeps one tblSyncTables row per table name even if this script
        ' runs again.
        SqlCommands.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        SqlCommands.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return SqlCommands
    End Function

#End Region
End Class
