' Holds one issue team member row pairing an IssueTeam Guid with a UserID Guid; ILKRowBaseModel's
' ID returns IssueTeamMember.
Imports Tortenix.Core
Imports Newtonsoft.Json

Public Class LKIssueTeamMemberModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    'Used in   LK Row Model
    ' to Return default Values
    Public Sub New()

    End Sub

#Region "Data Methods"

    Public Property IssueTeamMember As Guid
    Public Property IssueTeam As Guid
    Public Property UserID As Guid
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


#End Region


    ''' <summary>
    ''' When nothing is set, all three Guids are Guid.Empty, so ID returns Guid.Empty as well.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return IssueTeamMember
        End Get
    End Property


End Class
