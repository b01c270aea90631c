Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The EmailTemplate interface for the associated view model.
''' </summary>
Public Interface ILKEmailTemplateViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKEmailTemplateModel As LKEmailTemplateModel

	''' <summary>
	''' Gets the EmailTemplateDsc value
	''' </summary>
	ReadOnly Property EmailTemplateDsc As String

	''' <summary>
	''' Gets the EmailTemplateHTML value
	''' </summary>
	ReadOnly Property EmailTemplateHTML As String

	''' <summary>
	''' Gets the EmailTemplatePlain value
	''' </summary>
	ReadOnly Property EmailTemplatePlain As String

End Interface
