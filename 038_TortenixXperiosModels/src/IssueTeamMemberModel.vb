' Links one user to one team, one row per pairing. The constructor gives each link its own Guid
' but leaves the team and user as Guid.Empty until the caller assigns them. GetCreateSQLite
' returns the statements for the table, an index on each side of the link, and the table's
' tblSyncTables registration.
Imports System.Runtime.Serialization
Imports System.Text
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Association of a User to a Team
''' </summary>
Public Class IssueTeamMemberModel
    Inherits ListBaseModel

#Region "Constructor"

    Public Sub New()
        MyBase.New()

        IssueTeamMember = Guid.NewGuid

        ' Both IDs stay Guid.Empty until assigned. The Not NULL columns still accept that value,
        ' so an unset link can be stored.
        IssueTeam = Guid.Empty
        UserID = Guid.Empty

    End Sub


#End Region

#Region "Table Constants"

    ''' <summary>
    ''' Link ID
    ''' </summary>
    <DataMember>
    Public Property IssueTeamMember As Guid

    ''' <summary>
    ''' Team ID
    ''' </summary>
    <DataMember>
    Public Property IssueTeam As Guid

    ''' <summary>
    ''' User ID
    ''' </summary>
    <DataMember>
    Public Property UserID As Guid

#End Region

#Region "SQLite Table Create Code"

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim vTableName As String = "tblIssueTeamMember"
        If UseMasterDatabase = True Then vTableName &= "Master"

        Dim vList As New List(Of String)
        Dim vSB As New StringBuilder
        vSB.AppendLine("CREATE TABLE " & vTableName & "(")
        vSB.AppendLine("  [IssueTeamMember] [text]  Not NULL Primary Key, ")
        vSB.AppendLine("  [IssueTeam] [text]  Not NULL, ")
        vSB.AppendLine("  [UserID] [text]  Not NULL, ")
        vSB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        vSB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        vSB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        vList.Add(vSB.ToString)


        ' Indexes on both columns let lookups run either way: the members of a team, or the teams
        ' a user belongs to.
        vSB = New StringBuilder
        vSB.AppendLine("CREATE INDEX " & vTableName & "_IssueTeam On " & vTableName & " (IssueTeam)")
        vList.Add(vSB.ToString)


        vSB = New StringBuilder
        vSB.AppendLine("CREATE INDEX " & vTableName & "_UserID On " & vTableName & " (UserID)")
        vList.Add(vSB.ToString)

        ' The delete and then the insert leave a single tblSyncTables row for this name, with the
        ' "Master" suffix when requested.
        vList.Add("delete from tblSyncTables where TableName='" & vTableName & "'")
        vList.Add("Insert into tblSyncTables values ('" & vTableName & "',1)")

        Return vList

    End Function

#End Region


End Class
