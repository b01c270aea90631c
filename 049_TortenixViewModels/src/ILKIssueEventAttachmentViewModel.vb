Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The IssueEventAttachment interface for the associated view model.
''' </summary>
Public Interface ILKIssueEventAttachmentViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKIssueEventAttachmentModel As LKIssueEventAttachmentModel

	''' <summary>
	''' Gets the IssueEventID value
	''' </summary>
	ReadOnly Property IssueEventID As Guid

	''' <summary>
	''' Gets the AttachmentName value
	''' </summary>
	ReadOnly Property AttachmentName As String

	''' <summary>
	''' Gets the MediaType value
	''' </summary>
	ReadOnly Property MediaType As String

End Interface
