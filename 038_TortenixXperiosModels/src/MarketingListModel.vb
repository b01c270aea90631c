' Describes a marketing list record, made of a description, an optional query Guid and a contact
' ID column name, keyed by its own Guid, and builds the SQLite statements that create its local
' table. The overridden properties give the base record card its description, table name and key.
' GetCreateSQLite returns a create statement followed by two tblSyncTables statements, which must
' run in list order.
Imports System.Runtime.Serialization
Imports System.Text

Public Class MarketingListModel
    Inherits Core.RecordCardBaseModel

    <DataMember>
    Public Property MarketingList As Guid = Guid.NewGuid

    <DataMember>
    Public Property MarketingListDsc As String = ""

    <DataMember>
    Public Property QueryID As Guid? = Nothing

    <DataMember>
    Public Property ContactIDColumn As String = ""

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return MarketingListDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblMarketingList"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID() As Guid
        Get
            Return MarketingList
        End Get
    End Property

    Public Sub New()
        Archive = False
    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim TableName As String = "tblMarketingList"

        ' With UseMasterDatabase set, the name becomes tblMarketingListMaster and every statement
        ' below uses it, while RecordTypeTable always returns the plain name.
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim Statements As New List(Of String)
        Dim sql As New StringBuilder

        sql.AppendLine("CREATE TABLE " & TableName & "(")
        sql.AppendLine("  [MarketingList] [text]  Not NULL Primary Key, ")
        sql.AppendLine("  [MarketingListDsc] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [QueryID] [text]  NULL, ")
        sql.AppendLine("  [ContactIDColumn] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Archive] [bit]  Not NULL, ")
        sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        Statements.Add(sql.ToString)

        ' Deleting before inserting leaves at most one tblSyncTables row for this table name.
        Statements.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        Statements.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return Statements

    End Function

End Class
