' Models a ledger code as a Guid-keyed record card with a description, a reference and a numeric
' type, and supplies the SQLite definition for its table. The type is kept in an Integer property
' that holds LedgerCodeTypeEnum values. GetCreateSQLite emits the create statement, followed by
' the delete and insert that reset the table's tblSyncTables row.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LedgerCodeModel
    Inherits RecordCardBaseModel

    <DataMember> Public Property LedgerCode As Guid = Guid.NewGuid
    <DataMember> Public Property LedgerCodeDsc As String = ""
    <DataMember> Public Property LedgerCodeRef As String = ""
    ''' <summary>
    ''' Declared as Integer, so it accepts any whole number. The default is Asset, which is 10, not
    ''' NotSpecified, which is 0.
    ''' </summary>
    <DataMember> Public Property LedgerCodeType As Integer = LedgerCodeTypeEnum.Asset

    ''' <summary>
    ''' Resource and Asset share the value 10, so a stored 10 cannot tell them apart.
    ''' </summary>
    Public Enum LedgerCodeTypeEnum
        <System.ComponentModel.Description("Asset")> Asset = 10
        <System.ComponentModel.Description("Income")> Income = 60
        ' The resource screen's name for the ledger codes of resources, which are assets.
        Resource = Asset
        ' A ledger code whose type is not set; the exam session card hides it in Normal mode.
        NotSpecified = 0

    End Enum

    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            Return LedgerCodeDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblLedgerCode"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID() As Guid
        Get
            Return LedgerCode
        End Get
    End Property

    Public Sub New()
        Archive = False
    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim TableName As String = "tblLedgerCode"
        ' For example, True gives tblLedgerCodeMaster, which is used both in the create statement
        ' and in the sync row.
        If UseMasterDatabase = True Then TableName = TableName & "Master"

        Dim ReturnItem As New List(Of String)
        Dim sb As New Text.StringBuilder

        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [LedgerCode] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [LedgerCodeDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [LedgerCodeRef] [nvarchar]  Not NULL, ")
        ' The smallint column holds the enum values 0, 10 and 60 written from the Integer
        ' property.
        sb.AppendLine("  [LedgerCodeType] [smallint]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        ReturnItem.Add(sb.ToString)

        'ITEM: Insert Initial/Default Values
        ReturnItem.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ReturnItem.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return ReturnItem

    End Function

End Class
