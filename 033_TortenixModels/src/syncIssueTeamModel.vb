' Carries the issue team fields, each marked DataMember, matching LKIssueTeamModel's properties
' but without ILKRowBaseModel, so there is no ID property.
Imports System.Runtime.Serialization
Imports Tortenix.Core
Imports Newtonsoft.Json

Public Class syncIssueTeamModel
    Inherits BaseModel

    <DataMember>
    Public Property IssueTeam As Guid
    <DataMember>
    Public Property IssueTeamDsc As String
    <DataMember>
    Public Property TriageTeam As Boolean
    <DataMember>
    Public Property CRMTeam As Boolean
    <DataMember>
    Public Property Archive As Boolean
End Class
