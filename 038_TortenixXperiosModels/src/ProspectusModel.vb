Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' Catalogue header with its record card. SchoolType and SchoolCategory may be null, but
''' BusinessType may not.
''' </summary>
Public Class ProspectusModel
    Inherits RecordCardBaseModel

    <DataMember()>
    Public Property Prospectus As Guid
    <DataMember()>
    Public Property ProspectusDsc As String
    <DataMember()>
    Public Property Assignable As Boolean
    <DataMember()>
    Public Property BusinessType As Guid
    <DataMember()>
    Public Property SchoolType As Nullable(Of Guid)
    <DataMember()>
    Public Property SchoolCategory As Nullable(Of Guid)

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return ProspectusDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblProspectus"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Prospectus
        End Get
    End Property

    Public Sub New()
        Prospectus = Guid.NewGuid
        ProspectusDsc = ""
        Assignable = False
        BusinessType = Guid.Empty
        SchoolType = Nothing
        SchoolCategory = Nothing
        Archive = False
    End Sub

    ''' <summary>
    ''' The local table that ProspectusProxy fills and reads: the columns of its insert, then the
    ''' sync registration. With UseMasterDatabase the name becomes "tblProspectusMaster".
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        ' The statements go to the proxy as text and a table name can't be a parameter, so the name
        ' comes only from these constants.
        Const LocalTableName As String = "tblProspectus"
        Const MasterTableName As String = "tblProspectusMaster"
        Dim TableName As String = If(UseMasterDatabase, MasterTableName, LocalTableName)

        Dim SQL As New List(Of String)
        Dim SB As New StringBuilder
        SB.AppendLine("CREATE TABLE " & TableName & "(")
        SB.AppendLine("  [Prospectus] [text]  Not NULL Primary Key, ")
        SB.AppendLine("  [ProspectusDsc] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [Assignable] [bit]  Not NULL, ")
        SB.AppendLine("  [BusinessType] [text]  Not NULL, ")
        SB.AppendLine("  [SchoolType] [text]  NULL, ")
        SB.AppendLine("  [SchoolCategory] [text]  NULL, ")
        SB.AppendLine("  [Archive] [bit]  Not NULL, ")
        SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        SQL.Add(SB.ToString)

        SQL.Add("CREATE INDEX " & TableName & "_BusinessType On " & TableName & " (BusinessType)")

        SQL.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        SQL.Add("Insert into tblSyncTables values ('" & TableName & "',2)")
        Return SQL
    End Function

End Class
