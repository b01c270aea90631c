Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the IssueTeam View Model
''' </summary>
Public Interface ILKIssueTeamViewModel
    Inherits ILKBaseViewModel

    Property LKIssueTeamModel As LKIssueTeamModel

    ReadOnly Property IssueTeamDsc As String

    ''' <summary>
    ''' Two independent flags, so a team can be both triage and CRM, or neither.
    ''' </summary>
    ReadOnly Property TriageTeam As Boolean

    ReadOnly Property CRMTeam As Boolean

End Interface
