' Exposes an issue over a settable LKIssueModel, giving its own columns plus the extended values
' listed after them. IssueSeverity and IssueArea are required Guids, while classification, team,
' customer and allocation are optional.
Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the Issue View Model
''' </summary>
Public Interface ILKIssueViewModel
    Inherits ILKBaseViewModel

    Property LKIssueModel As LKIssueModel

    ReadOnly Property IssueSummary As String

    ReadOnly Property IssueNo As Integer

    ReadOnly Property CustomerID As Guid?

    ReadOnly Property IssueDateTime As DateTime

    ReadOnly Property LastUpdateDateTime As DateTime

    ReadOnly Property IssueStatus As String

    ReadOnly Property IssueSeverity As Guid

    ReadOnly Property IssueClassification As Guid?

    ReadOnly Property IssueTeam As Guid?

    ReadOnly Property RaisedByZendevioID As Guid?

    ReadOnly Property RaisedByName As String

    ReadOnly Property RaisedByEmail As String

    ReadOnly Property IssueArea As Guid

    ReadOnly Property ResolvedDate As DateTime?

    ReadOnly Property AllocatedToContactID As Guid?

    ''' <summary>
    ''' Rating is a Byte, so it lies in 0 to 255.
    ''' </summary>
    ReadOnly Property Rating As Byte


    ' Extended Collumns
    ReadOnly Property IssueSeverityDsc As String

    ''' <summary>
    ''' These share names and types with members of the severity, area, classification and team view
    ''' models. Examples are IssueSeverityImportance as a Byte and IssueAreaDsc as a String.
    ''' </summary>
    ReadOnly Property IssueSeverityImportance As Byte

    ReadOnly Property IssueAreaDsc As String

    ReadOnly Property IssueClassificationDsc As String

    ReadOnly Property IssueTeamDsc As String

    ReadOnly Property CustomerName As String

    ReadOnly Property AllocatedToName As String


End Interface
