' Carries one issue-team row as DataMember properties on a BaseModel subclass, with two
' independent Boolean flags, TriageTeam and CRMTeam, and an ID reading IssueTeam for
' ILKRowBaseModel.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKIssueTeamModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property IssueTeam As Guid

    <DataMember>
    Public Property IssueTeamDsc As String

    <DataMember>
    Public Property TriageTeam As Boolean

    <DataMember>
    Public Property CRMTeam As Boolean

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return IssueTeam
        End Get
    End Property
End Class
