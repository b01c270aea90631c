' Describes a kind of leave as a Guid-keyed record card, with its label, colour, icon and two
' flags for allowance and approval. The overridden properties give the base class the label, the
' table name tblLeaveType and the key. GetCreateSQLite returns the table definition followed by
' the two statements that reset its tblSyncTables row.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LeaveTypeModel
    Inherits RecordCardBaseModel

    <DataMember> Public Property LeaveType As Guid = Guid.NewGuid
    <DataMember> Public Property LeaveTypeDsc As String = ""
    <DataMember> Public Property ColourHex As String = ""
    <DataMember> Public Property Icon As String = ""

    <DataMember> Public Property TakeFromAllowance As Boolean = False
    <DataMember> Public Property NeedsApproval As Boolean = False

    ''' <summary>
    ''' Read from LeaveTypeDsc on each call, so it is an empty string until a description is set.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            Return LeaveTypeDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblLeaveType"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID() As Guid
        Get
            Return LeaveType
        End Get
    End Property

    ''' <summary>
    ''' Sets Archive, which this class does not declare, so new cards start unarchived; the matching
    ''' table column is NOT NULL and needs a value.
    ''' </summary>
    Public Sub New()
        Archive = False
    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim TableName As String = "tblLeaveType"
        If UseMasterDatabase = True Then TableName = TableName & "Master"

        Dim ReturnItem As New List(Of String)
        Dim sb As New Text.StringBuilder

        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [LeaveType] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [LeaveTypeDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ColourHex] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Icon] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [TakeFromAllowance] [bit]  Not NULL, ")
        sb.AppendLine("  [NeedsApproval] [bit]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        ReturnItem.Add(sb.ToString)

        'ITEM: Insert Initial/Default Values
        ReturnItem.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ' The second value, 1, is inserted by position, so this statement depends on the column
        ' order of tblSyncTables.
        ReturnItem.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return ReturnItem

    End Function

End Class
