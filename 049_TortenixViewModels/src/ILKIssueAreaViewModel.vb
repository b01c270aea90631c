Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The IssueArea interface for the associated view model.
''' </summary>
Public Interface ILKIssueAreaViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKIssueAreaModel As LKIssueAreaModel

	''' <summary>
	''' Gets the IssueAreaDsc value
	''' </summary>
	ReadOnly Property IssueAreaDsc As String

End Interface
