Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKLanguageViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' Only the model is settable; code and description are exposed read-only.
	''' </summary>
	Property LKLanguageModel As LKLanguageModel
       ReadOnly Property LanguageCode As String
       ReadOnly Property LanguageDsc As String

End Interface
