Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKTortenixFormViewModel
	Inherits ILKBaseViewModel

	Property LKTortenixFormModel As LKTortenixFormModel
       ReadOnly Property TortenixFormDsc As String
       ''' <summary>
       ''' Only the model is settable; description and style text are read-only.
       ''' </summary>
       ReadOnly Property TortenixFormCSS As String
   End Interface
