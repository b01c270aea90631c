' Describes an equipment item tied to a group, with a description, a size-required flag, an
' example size, a mandatory flag and a cost. The class inherits ListBaseModel, so it has none of
' the record-card overrides. GetCreateSQLite returns scripts that create the table, index GroupID,
' and register the table in tblSyncTables with the value 1. The scripts must run in list order,
' because the index needs the table to exist.
Imports System.Text
Imports System.Runtime.Serialization

Public Class GroupEquipmentModel : Inherits Core.ListBaseModel


    <DataMember>
    Public Property GroupEquipment As Guid = System.Guid.NewGuid

    <DataMember>
    Public Property GroupEquipmentDsc As String = ""

    ''' <summary>
    ''' Defaults to Guid.Empty, which is still written as a non-null value, so the group link has to
    ''' be set explicitly.
    ''' </summary>
    <DataMember>
    Public Property GroupID As Guid = Guid.Empty

    <DataMember>
    Public Property SizeRequired As Boolean = False

    ''' <summary>
    ''' Defaults to empty text to fit the NOT NULL SizeExample column.
    ''' </summary>
    <DataMember>
    Public Property SizeExample As String = ""

    <DataMember>
    Public Property Mandatory As Boolean = False

    ''' <summary>
    ''' A Decimal starting at 0 and mapped to the money column.
    ''' </summary>
    <DataMember>
    Public Property Cost As Decimal = 0


    Public Overloads Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim Scripts As New List(Of String)
        Dim SB As StringBuilder
        Dim TableName As String = "tblGroupEquipment"
        If UseMasterDatabase Then TableName &= "Master"

        SB = New StringBuilder
        SB.AppendLine("CREATE TABLE " & TableName & "(")
        SB.AppendLine("  [GroupEquipment] [text]  Not NULL Primary Key, ")
        SB.AppendLine("  [GroupEquipmentDsc] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [GroupID] [text]  Not NULL, ")
        SB.AppendLine("  [SizeRequired] [bit]  Not NULL, ")
        SB.AppendLine("  [SizeExample] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [Mandatory] [bit]  Not NULL, ")
        SB.AppendLine("  [Cost] [money]  Not NULL, ")
        SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Scripts.Add(SB.ToString)

        SB = New StringBuilder
        ' The index name carries the table name, for example tblGroupEquipmentMaster_GroupID when
        ' the master variant is built.
        SB.AppendLine("CREATE INDEX " & TableName & "_GroupID On " & TableName & " (GroupID)")
        Scripts.Add(SB.ToString)

        ' Deleting first leaves one tblSyncTables row for this table. The positional insert
        ' assumes that table has exactly two columns.
        Scripts.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        Scripts.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return Scripts
    End Function

End Class
