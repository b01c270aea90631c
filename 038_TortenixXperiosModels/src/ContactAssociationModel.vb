' Describes a link from one contact to a child contact, with job role, persona, tags, portal
' access and permission flags, and produces the SQLite statements that create its local table. New
' instances get a fresh key and use "" instead of Nothing for text, which matches the NOT NULL
' text columns.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Imports System.Text

Public Class ContactAssociationModel
    Inherits ListBaseModel


    <DataMember()> Public Property ContactAssociation As Guid
    <DataMember()> Public Property ContactID As Guid
    <DataMember()> Public Property ChildContactID As Guid
    <DataMember()> Public Property JobRole As Guid?
    <DataMember()> Public Property IsPrimaryContact As Boolean
    <DataMember()> Public Property JobTitle As String
    <DataMember()> Public Property Persona As Guid?
    <DataMember()> Public Property Tags As String
    <DataMember()> Public Property PortalAccess As Boolean
    <DataMember()> Public Property Email As String

    <DataMember()> Public Property SignSLAs As Boolean
    <DataMember()> Public Property ConfirmDiary As Boolean

    Public Sub New()
        ContactAssociation = Guid.NewGuid
        ContactID = Guid.Empty
        ChildContactID = Guid.Empty
        JobRole = Nothing
        IsPrimaryContact = False
        JobTitle = ""
        Persona = Nothing
        Tags = ""
        PortalAccess = False
        Email = ""
        SignSLAs = False
        ConfirmDiary = False
    End Sub

    ''' <summary>
    ''' Returns the statements in the order they must run: the table first, then four single-column
    ''' indexes, then the sync registration. UseMasterDatabase appends "Master" to the table and
    ''' index names. Guids are stored as text. RecordDeleted, ModifiedDateTime and LastSyncDateTime
    ''' have no model property and exist only in the table.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim vlResult As New List(Of String)
        Dim vlTableName As String = "tblContactAssociation"
        If UseMasterDatabase Then vlTableName = vlTableName & "Master"
        Dim vlSQL As New StringBuilder
        vlSQL.AppendLine("CREATE TABLE " & vlTableName & "(")
        vlSQL.AppendLine("  [ContactAssociation] [text]  Not NULL Primary Key, ")
        vlSQL.AppendLine("  [ContactID] [text]  Not NULL, ")
        vlSQL.AppendLine("  [ChildContactID] [text]  Not NULL, ")
        vlSQL.AppendLine("  [JobRole] [text]  NULL, ")
        vlSQL.AppendLine("  [IsPrimaryContact] [bit]  Not NULL, ")
        vlSQL.AppendLine("  [JobTitle] [nvarchar]  Not NULL, ")
        vlSQL.AppendLine("  [Persona] [text]  NULL, ")
        vlSQL.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
        vlSQL.AppendLine("  [PortalAccess] [bit]  Not NULL, ")
        vlSQL.AppendLine("  [Email] [nvarchar]  Not NULL, ")
        vlSQL.AppendLine("  [SignSLAs] [bit]  Not NULL, ")
        vlSQL.AppendLine("  [ConfirmDiary] [bit]  Not NULL, ")
        vlSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        vlSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        vlSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        vlResult.Add(vlSQL.ToString)
        vlSQL = New StringBuilder
        vlSQL.AppendLine("CREATE INDEX " & vlTableName & "_ChildContactID On " & vlTableName & " (ChildContactID)")
        vlResult.Add(vlSQL.ToString)
        vlSQL = New StringBuilder
        vlSQL.AppendLine("CREATE INDEX " & vlTableName & "_JobRole On " & vlTableName & " (JobRole)")
        vlResult.Add(vlSQL.ToString)
        vlSQL = New StringBuilder
        vlSQL.AppendLine("CREATE INDEX " & vlTableName & "_ContactID On " & vlTableName & " (ContactID)")
        vlResult.Add(vlSQL.ToString)
        vlSQL = New StringBuilder
        vlSQL.AppendLine("CREATE INDEX " & vlTableName & "_Persona On " & vlTableName & " (Persona)")
        vlResult.Add(vlSQL.ToString)
        ' Deleting before inserting keeps one tblSyncTables row per table when this runs again.
        ' The insert gives no column list, so it relies on tblSyncTables having exactly two
        ' columns in that order.
        vlResult.Add("delete from tblSyncTables where TableName='" & vlTableName & "'")
        vlResult.Add("Insert into tblSyncTables values ('" & vlTableName & "',1)")
        Return vlResult
    End Function


End Class
