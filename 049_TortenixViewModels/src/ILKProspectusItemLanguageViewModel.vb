Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "one-to-many" LK model.
''' </summary>
Public Interface ILKProspectusItemLanguageViewModel
	Inherits ILKBaseViewModel

	Property LKProspectusItemLanguageModel As LKProspectusItemLanguageModel
       ''' <summary>
       ''' Both Guids are non-nullable, so each text row carries one item value and one language
       ''' value.
       ''' </summary>
       ReadOnly Property ProspectusItem As Guid
       ReadOnly Property Language As Guid
       ReadOnly Property Title As String
       ReadOnly Property DescriptionDetail As String
       ReadOnly Property PriceDetail As String

   End Interface
