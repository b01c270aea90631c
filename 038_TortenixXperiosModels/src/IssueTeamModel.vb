' Describes an issue team record: its key, description, triage and CRM flags, and its member
' models, exposed to the record-card base through overridden description, table and key
' properties. GetCreateSQLite is a shared factory for the SQLite statements that build the
' matching table and register it in tblSyncTables. AddIssueTeamMember attaches a member already
' tied to this team.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class IssueTeamModel
    Inherits RecordCardBaseModel

    <DataMember()>
     Public Property IssueTeam As Guid = Guid.NewGuid
    <DataMember()>
    Public Property IssueTeamDsc As String = ""
    <DataMember()>
     Public Property TriageTeam As Boolean = False
    <DataMember()>
     Public Property CRMTeam As Boolean = False
    <DataMember()>
    Public Property IssueTeamMemberModels As New List(Of IssueTeamMemberModel)

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return IssueTeamDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblIssueTeam"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return IssueTeam
        End Get
    End Property

    Public Sub New()
        Archive = False
    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim sTableName As String = "tblIssueTeam"

        ' With True the name becomes tblIssueTeamMaster, while RecordTypeTable still returns
        ' tblIssueTeam.
        If UseMasterDatabase Then
            sTableName &= "Master"
        End If

        Dim asSql As New List(Of String)

        Dim sb As New StringBuilder
        sb.AppendLine("CREATE TABLE " & sTableName & "(")
        sb.AppendLine("  [IssueTeam] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [IssueTeamDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [TriageTeam] [bit]  Not NULL, ")
        sb.AppendLine("  [CRMTeam] [bit]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")


        asSql.Add(sb.ToString)
        ' Deleting before inserting leaves one tblSyncTables row for this name when the list runs
        ' in order, even if the name was registered before.
        asSql.Add("delete from tblSyncTables where TableName='" & sTableName & "'")
        asSql.Add("Insert into tblSyncTables values ('" & sTableName & "',1)")

        GetCreateSQLite = asSql
    End Function

    Public Function AddIssueTeamMember() As IssueTeamMemberModel

        Dim oNewDetailModel As New IssueTeamMemberModel

        ' Guid is a value type, so the member gets a copy of the current key, and changing
        ' IssueTeam later does not update members already added.
        oNewDetailModel.IssueTeam = Me.IssueTeam

        IssueTeamMemberModels.Add(oNewDetailModel)

        Return oNewDetailModel

    End Function


End Class
