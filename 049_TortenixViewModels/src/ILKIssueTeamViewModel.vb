Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKIssueTeamViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' Only the model is settable; the description is read-only here.
    ''' </summary>
    Property LKIssueTeamModel As LKIssueTeamModel
    ReadOnly Property IssueTeamDsc As String

End Interface
