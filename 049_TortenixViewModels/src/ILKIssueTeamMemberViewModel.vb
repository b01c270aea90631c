Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "one-to-many" LK model.
''' </summary>
Public Interface ILKIssueTeamMemberViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' Only the model can be assigned; the two Guids are non-nullable and so never Nothing.
    ''' </summary>
    Property LKIssueTeamMemberModel As LKIssueTeamMemberModel
    ReadOnly Property IssueTeam As Guid
    ReadOnly Property UserID As Guid

End Interface
