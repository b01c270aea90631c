Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The DocumentTemplate interface for the associated view model.
''' </summary>
Public Interface ILKDocumentTemplateViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKDocumentTemplateModel As LKDocumentTemplateModel

	''' <summary>
	''' Gets the DocumentTemplateVariationName value
	''' </summary>
	ReadOnly Property DocumentTemplateVariationName As String

	''' <summary>
	''' Gets the DocumentTemplateName value
	''' </summary>
	ReadOnly Property DocumentTemplateName As String

	''' <summary>
	''' Gets the DocumentTemplateDateModified value
	''' </summary>
	ReadOnly Property DocumentTemplateDateModified As DateTime

	''' <summary>
	''' Gets the DocumentTemplateType value
	''' </summary>
	ReadOnly Property DocumentTemplateType As Integer

End Interface
