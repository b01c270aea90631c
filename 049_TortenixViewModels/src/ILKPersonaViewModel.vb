Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKPersonaViewModel
    Inherits ILKBaseViewModel

''' <summary>
''' Only the model is settable; short and full descriptions are read-only.
''' </summary>
Property LKPersonaModel As LKPersonaModel
    ReadOnly Property PersonaDsc As String
    ReadOnly Property PersonaFullDsc As String
End Interface
