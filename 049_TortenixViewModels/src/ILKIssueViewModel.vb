' Declares what an issue view-model must expose: a settable LKIssueModel plus read-only issue
' fields, with text members such as IssueSeverityDsc and CustomerName sitting beside the Guid
' references they describe. Only the model has a setter, so callers change the view by assigning a
' new model.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKIssueViewModel
	Inherits ILKBaseViewModel

	Property LKIssueModel As LKIssueModel
       ReadOnly Property IssueSummary As String
       ReadOnly Property IssueNo As Integer
       ReadOnly Property CustomerID As Guid?
       ReadOnly Property IssueDateTime() As Date
       ReadOnly Property LastUpdateDateTime() As Date
       ReadOnly Property IssueStatus() As String
       ''' <summary>
       ''' Severity and area are plain Guids, while classification, team, raiser and allocation are
       ''' Guid? and can be Nothing.
       ''' </summary>
       ReadOnly Property IssueSeverity() As Guid
       ReadOnly Property IssueClassification() As Guid?
       ReadOnly Property IssueTeam() As Guid?
       ReadOnly Property RaisedByZendevioID() As Guid?
       ReadOnly Property RaisedByName As String
       ReadOnly Property IssueArea() As Guid
       ReadOnly Property ResolvedDate() As Date?
       ReadOnly Property AllocatedToZendevioID() As Guid?
       ReadOnly Property Rating() As Byte
       ReadOnly Property IssueSeverityDsc() As String
       ReadOnly Property IssueSeverityImportance As Byte
       ReadOnly Property IssueAreaDsc() As String
       ReadOnly Property IssueClassificationDsc() As String
       ReadOnly Property IssueTeamDsc() As String
       ReadOnly Property CustomerName() As String
       ReadOnly Property AllocatedToName() As String
End Interface
