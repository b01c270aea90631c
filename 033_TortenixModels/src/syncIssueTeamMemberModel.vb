' Carries the issue team member's three Guid fields, each marked DataMember; unlike
' LKIssueTeamMemberModel it has no Archive flag or ID.
Imports System.Runtime.Serialization
Imports Tortenix.Core
Imports Newtonsoft.Json

Public Class syncIssueTeamMemberModel
    Inherits BaseModel

    <DataMember>
    Public Property IssueTeamMember As Guid
    <DataMember>
    Public Property IssueTeam As Guid
    <DataMember>
    Public Property UserID As Guid

End Class
