Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The IssueClassification interface for the associated view model.
''' </summary>
Public Interface ILKIssueClassificationViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKIssueClassificationModel As LKIssueClassificationModel

	''' <summary>
	''' Gets the IssueClassificationDsc value
	''' </summary>
	ReadOnly Property IssueClassificationDsc As String

End Interface
