' Carries one team-member row linking an IssueTeam Guid to a UserID, with FirstName and LastName
' alongside, as DataMember properties on a BaseModel subclass.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKIssueTeamMemberModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property IssueTeamMember As Guid

    <DataMember>
    Public Property IssueTeam As Guid

    <DataMember>
    Public Property UserID As Guid

    <DataMember>
    Public Property FirstName As String

    <DataMember>
    Public Property LastName As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' ID reads IssueTeamMember, not IssueTeam or UserID.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return IssueTeamMember
        End Get
    End Property
End Class
