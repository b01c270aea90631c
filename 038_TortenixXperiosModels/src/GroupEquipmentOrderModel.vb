' Records one equipment order line, linking a group member and an equipment item with an order
' date, size, quantity, goods value, VAT code and an optional invoice transaction. The class
' inherits ListBaseModel and has no record-card overrides. GetCreateSQLite returns a CREATE TABLE
' script, then four index scripts on InvoiceTransID, GroupEquipment, GroupMemberID and VATCode,
' then the tblSyncTables registration with the value 2. The table must be created before the
' indexes, so the list order matters.
Imports System.Text
Imports System.Runtime.Serialization

Public Class GroupEquipmentOrderModel : Inherits Core.ListBaseModel


    <DataMember>
    Public Property GroupEquipmentOrder As Guid = Guid.NewGuid

    <DataMember>
    Public Property GroupMemberID As Guid = Guid.Empty

    ''' <summary>
    ''' Has the same name and Guid type as the key of GroupEquipmentModel. It defaults to Guid.Empty
    ''' until set.
    ''' </summary>
    <DataMember>
    Public Property GroupEquipment As Guid = Guid.Empty

    ''' <summary>
    ''' Captured as local time when the object is constructed, not when it is saved.
    ''' </summary>
    <DataMember>
    Public Property OrderDate As DateTime = DateTime.Now

    <DataMember>
    Public Property Size As String = ""

    <DataMember>
    Public Property Qty As Integer = 0

    ''' <summary>
    ''' Zero by default and stored in the NOT NULL money column.
    ''' </summary>
    <DataMember>
    Public Property GoodsValue As Decimal = 0D

    <DataMember>
    Public Property VATCode As Guid = Guid.Empty

    ''' <summary>
    ''' The only nullable business field in this table. Nothing is stored in the InvoiceTransID
    ''' column, which allows NULL.
    ''' </summary>
    <DataMember>
    Public Property InvoiceTransID As Guid? = Nothing

    Public Overloads Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim Scripts As New List(Of String)
        Dim SB As StringBuilder
        Dim TableName As String = "tblGroupEquipmentOrder"
        If UseMasterDatabase Then TableName &= "Master"

        SB = New StringBuilder
        SB.AppendLine("CREATE TABLE " & TableName & "(")
        SB.AppendLine("  [GroupEquipmentOrder] [text]  Not NULL Primary Key, ")
        SB.AppendLine("  [GroupMemberID] [text]  Not NULL, ")
        SB.AppendLine("  [GroupEquipment] [text]  Not NULL, ")
        SB.AppendLine("  [OrderDate] [datetime]  Not NULL, ")
        SB.AppendLine("  [Size] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [Qty] [int]  Not NULL, ")
        SB.AppendLine("  [GoodsValue] [money]  Not NULL, ")
        SB.AppendLine("  [VATCode] [text]  Not NULL, ")
        SB.AppendLine("  [InvoiceTransID] [text]  NULL, ")
        SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Scripts.Add(SB.ToString)

        SB = New StringBuilder
        ' Each index name is prefixed with the table name. With the master variant this one
        ' becomes tblGroupEquipmentOrderMaster_InvoiceTransID.
        SB.AppendLine("CREATE INDEX " & TableName & "_InvoiceTransID On " & TableName & " (InvoiceTransID)")
        Scripts.Add(SB.ToString)

        SB = New StringBuilder
        SB.AppendLine("CREATE INDEX " & TableName & "_GroupEquipment On " & TableName & " (GroupEquipment)")
        Scripts.Add(SB.ToString)

        SB = New StringBuilder
        SB.AppendLine("CREATE INDEX " & TableName & "_GroupMemberID On " & TableName & " (GroupMemberID)")
        Scripts.Add(SB.ToString)

        SB = New StringBuilder
        SB.AppendLine("CREATE INDEX " & TableName & "_VATCode On " & TableName & " (VATCode)")
        Scripts.Add(SB.ToString)

        ' The delete keeps a single registration row on reruns. The value 2 here matches
        ' ExportModel, while the other tables register with 1.
        Scripts.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        Scripts.Add("Insert into tblSyncTables values ('" & TableName & "',2)")

        Return Scripts
    End Function

End Class
