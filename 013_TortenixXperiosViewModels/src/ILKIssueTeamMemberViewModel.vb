Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the IssueTeamMember View Model
''' </summary>
Public Interface ILKIssueTeamMemberViewModel
    Inherits ILKBaseViewModel

    Property LKIssueTeamMemberModel As LKIssueTeamMemberModel

    ''' <summary>
    ''' Required, as is UserID; the name columns are read separately from the member's IDs.
    ''' </summary>
    ReadOnly Property IssueTeam As Guid

    ReadOnly Property UserID As Guid

    ReadOnly Property FirstName As String

    ReadOnly Property LastName As String


End Interface
