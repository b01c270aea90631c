Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The DocumentTemplateVersion interface for the associated view model.
''' </summary>
Public Interface ILKDocumentTemplateVersionViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKDocumentTemplateVersionModel As LKDocumentTemplateVersionModel

	''' <summary>
	''' Gets the DocumentTemplate value
	''' </summary>
	ReadOnly Property DocumentTemplate As Guid

	''' <summary>
	''' Gets the DocumentTemplateVersionNo value
	''' </summary>
	ReadOnly Property DocumentTemplateVersionNo As Integer

	''' <summary>
	''' Gets the DocumentTemplateVersionDateModified value
	''' </summary>
	ReadOnly Property DocumentTemplateVersionDateModified As DateTime

	''' <summary>
	''' Gets the DocumentTemplateImage value
	''' </summary>
	ReadOnly Property DocumentTemplateImage As Byte()

End Interface
