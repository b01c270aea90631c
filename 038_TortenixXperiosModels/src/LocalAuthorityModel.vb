' Models a local authority as a Guid-keyed record card, with a name and a number held as text, and
' builds its SQLite table. The overrides hand the base class the name, the table tblLocalAuthority
' and the key. GetCreateSQLite returns the create statement, then the delete and insert for the
' tblSyncTables row.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LocalAuthorityModel
    Inherits RecordCardBaseModel

    <DataMember> Public Property LocalAuthority As Guid = Guid.NewGuid
    <DataMember> Public Property LocalAuthorityDsc As String = ""
    ''' <summary>
    ''' Kept as a String, so leading zeros or letters in the number are kept. The column is nvarchar
    ''' NOT NULL.
    ''' </summary>
    <DataMember> Public Property LocalAuthorityNo As String = ""

    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            Return LocalAuthorityDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblLocalAuthority"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID() As Guid
        Get
            Return LocalAuthority
        End Get
    End Property

    Public Sub New()
        Archive = False
    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim TableName As String = "tblLocalAuthority"
        If UseMasterDatabase = True Then TableName = TableName & "Master"

        Dim ReturnItem As New List(Of String)
        Dim sb As New Text.StringBuilder

        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [LocalAuthority] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [LocalAuthorityDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [LocalAuthorityNo] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        ReturnItem.Add(sb.ToString)

        'ITEM: Insert Initial/Default Values
        ReturnItem.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ' Runs after the delete, so running the list again leaves a single row for this table
        ' name.
        ReturnItem.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return ReturnItem

    End Function

End Class
